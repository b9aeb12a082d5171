' Wraps one stored record assigning a sales rep to a subsystem, with its active flag and date
' range, commission percentages, split calculation code, comments and audit columns. Every
' property reads or writes through the inherited Getter and Setter, keyed by a column name string,
' so each string must match the underlying schema. The two code-typed values, Subsystem and
' CommissionSplitCalcCode, each have a String companion that reads the column as text and converts
' text back into a code object. PropertyDescriptors gives binding code an ordered list of the
' bindable properties of the API type registered for the interface.
Option Explicit On

Imports CALNENIX.API.SalesForceAutomationInfo
Imports CALNENIX.API.Core


Namespace SalesForceAutomationInfo

''' <summary>
''' Sales Force Automation Sales Rep Subsystem
''' </summary>  

<Serializable()> _
<System.ComponentModel.Description("Sales Force Automation Sales Rep Subsystem")> _
Public Class SalesForceAutomationSalesRepSubsystem
 Inherits BusinessObject
 Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem
 
#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub
  
  ''' <summary>
  ''' Passes Nothing as the row, so the object belongs to the collection without starting from an
  ''' existing data row.
  ''' </summary>
  Public Sub new(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub
  
  Public Sub new(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub
  
  Public Sub new(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub
  
  ''' <summary>
  ''' Serialization constructor, needed because the class is marked Serializable; it hands the
  ''' stream state to the base class.
  ''' </summary>
  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
  
#End Region 
 
  Public Overrides ReadOnly Property ContainerType as Type
    Get
      ' Names the collection type that holds instances of this class.
      return GetType(SalesForceAutomationSalesRepSubsystems)
    End Get
  End Property
 
#Region "Fields"
  ''' <summary>
  ''' The literal column name given to Getter and Setter must match the schema exactly, or the value
  ''' is not found.
  ''' </summary>
  Public Overridable Property SalesForceAutomationSalesRepSubsystemId() As Int64
    Get
      return Getter("SalesForceAutomationSalesRepSubsystemId")
    End Get
    Set(ByVal Value As Int64)
      Setter("SalesForceAutomationSalesRepSubsystemId", Value)
    End Set
  End Property
  Public Overridable Property SalesForceAutomationSalesRepId() As Int64 Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem.SalesForceAutomationSalesRepId
    Get
      return Getter("SalesForceAutomationSalesRepId")
    End Get
    Set(ByVal Value As Int64)
      Setter("SalesForceAutomationSalesRepId", Value)
    End Set
  End Property
  Public Overridable Property ActiveFlag() As Boolean
    Get
      return Getter("ActiveFlag")
    End Get
    Set(ByVal Value As Boolean)
      Setter("ActiveFlag", Value)
    End Set
  End Property
  Public Overridable Property BeginDate() As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem.BeginDate
    Get
      return Getter("BeginDate")
    End Get
    Set(ByVal Value As Date)
      Setter("BeginDate", Value)
    End Set
  End Property
  Public Overridable Property EndDate() As Date Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem.EndDate
    Get
      return Getter("EndDate")
    End Get
    Set(ByVal Value As Date)
      Setter("EndDate", Value)
    End Set
  End Property
  Public Overridable Property CommissionPercent() As Decimal
    Get
      return Getter("CommissionPercent")
    End Get
    Set(ByVal Value As Decimal)
      Setter("CommissionPercent", Value)
    End Set
  End Property
  Public Overridable Property CommissionSplitPercent() As Decimal
    Get
      return Getter("CommissionSplitPercent")
    End Get
    Set(ByVal Value As Decimal)
      Setter("CommissionSplitPercent", Value)
    End Set
  End Property
  Public Overridable Property CommissionSplitCalcCode() As ICode
    Get
      return Getter("CommissionSplitCalcCode")
    End Get
    Set(ByVal Value As ICode)
      Setter("CommissionSplitCalcCode", Value)
    End Set
  End Property
  Public Property CommissionSplitCalcCodeString() As String
    Get
      ' Reads the same column as CommissionSplitCalcCode, but with the extra True argument, and
      ' casts the result to String instead of returning the ICode object.
      Return CType(Getter("CommissionSplitCalcCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' Resolves the text through List on the current CommissionSplitCalcCode value, then converts
      ' it with ToCodeObject. The result is stored through the ICode property, so Setter always
      ' receives a code object and never the raw string.
      Me.CommissionSplitCalcCode = CommissionSplitCalcCode.List(Value).ToCodeObject
    End Set
  End Property
  Public Overridable Property Comments() As String
    Get
      return Getter("Comments")
    End Get
    Set(ByVal Value As String)
      Setter("Comments", Value)
    End Set
  End Property
  ''' <summary>
  ''' These audit values have no setter here, so callers cannot assign them through this class.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String
    Get
      return Getter("AddedBy")
    End Get
  End Property
  Public Overridable ReadOnly Property AddedOn() As Date
    Get
      return Getter("AddedOn")
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedBy() As String
    Get
      return Getter("ChangedBy")
    End Get
  End Property
  Public Overridable ReadOnly Property ChangedOn() As Date
    Get
      return Getter("ChangedOn")
    End Get
  End Property
  Public Overridable ReadOnly Property ConcurrencyId() As Int64
    Get
      return Getter("ConcurrencyId")
    End Get
  End Property
  ''' <summary>
  ''' Read-only link to the owning sales rep, fetched by Getter under the name SalesRep. Assigning
  ''' SalesForceAutomationSalesRepId does not pass through this property.
  ''' </summary>
  Public Overridable ReadOnly Property SalesRep() As ISalesForceAutomationSalesRep Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem.SalesRep
    Get
      return Getter("SalesRep")
    End Get
  End Property
  Public Overridable Property Subsystem() As ICode
    Get
      return Getter("Subsystem")
    End Get
    Set(ByVal Value As ICode)
      Setter("Subsystem", Value)
    End Set
  End Property
  Public Property SubsystemString() As String Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem.SubsystemString
    Get
      Return CType(Getter("Subsystem", True), String)
    End Get
    Set(ByVal Value As String)
      ' Works the same way as CommissionSplitCalcCodeString: the text is looked up in the list of
      ' the current Subsystem code and then stored as a code object.
      Me.Subsystem = Subsystem.List(Value).ToCodeObject
    End Set
  End Property
  Public Overridable Property EarnsCommissionFlag() As Boolean
    Get
      return Getter("EarnsCommissionFlag")
    End Get
    Set(ByVal Value As Boolean)
      Setter("EarnsCommissionFlag", Value)
    End Set
  End Property
#End Region 
 
#Region "Descriptors"
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    ' Keeps only properties marked Bindable(true).
    dim _Filter As Attribute() = { new System.ComponentModel.BindableAttribute(true) }
    ' Sets the display order. The String companions and SalesRep are left out, so if they are
    ' returned they follow the listed names rather than taking a fixed place.
    dim _Props As String() = { "SalesForceAutomationSalesRepSubsystemId", "SalesForceAutomationSalesRepId", "ActiveFlag", "BeginDate", "EndDate", "CommissionPercent", "CommissionSplitPercent", "CommissionSplitCalcCode", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "Subsystem", "EarnsCommissionFlag" }
    ' Descriptors come from the API type that App maps to the interface, which need not be this
    ' class, and App.TypeCache supplies them.
    dim _List as System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesRepSubsystem)), _Filter)
    ' Sort returns a new collection in which the listed names come first, in the order given.
    return _List.Sort(_Props)
  End Function
#End Region

End Class

End Namespace
