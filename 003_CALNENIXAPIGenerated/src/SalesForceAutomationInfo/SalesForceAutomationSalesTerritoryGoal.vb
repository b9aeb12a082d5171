' Wraps one sales territory goal record as a bound business object that reads and writes its
' columns by name through the Getter and Setter inherited from BusinessObject. Each constructor
' only forwards to the base class, either for an empty object, a schema, a container with or
' without a data row, or deserialization. The shared PropertyDescriptors function gives data
' binding a fixed column order. The three order-total properties are read from Friend fields
' rather than the row, so they hold the Decimal default of zero until code in the same assembly
' assigns them; nothing in this class assigns them.
Option Strict On
Option Explicit On 
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core


Namespace SalesForceAutomationInfo

''' <summary>
''' 
''' Sales Force Automation Sales Territory Goal
''' 
''' </summary>
''' <remarks>
''' </remarks>
<Serializable()> _
<Description("Sales Force Automation Sales Territory Goal")> _
  Public Class SalesForceAutomationSalesTerritoryGoal
    Inherits BusinessObject
    Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal

    ''' <summary>
    ''' Friend fields let code in the same assembly set these totals directly; they are not stored
    ''' through Setter, so they are not part of the row values the other properties use.
    ''' </summary>
    Friend _TotalSalesTerritoryBaseOrderAmount As Decimal
    Friend _TotalSalesTerritoryBaseProformaOrderAmount As Decimal
    Friend _TotalSalesTerritoryBaseCancelledOrderAmount As Decimal

    ''' <summary>
    ''' Returns the array of PropertyDescriptors for this object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      ' This order decides the descriptor order that Sort returns, so GoalPeriodCode comes before
      ' the dates and the audit columns come last; properties not named here, such as the totals
      ' and SalesTerritoryInfo, follow after the listed ones.
      Dim propertyNames() As String = {"SalesTerritoryGoalId", "OrganizationId", "OrganizationUnitId", "SalesTerritory", "GoalPeriodCode", "BeginDate", "EndDate", "GoalAmount", "Comments", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId"}
      ' The attribute array is passed to the type cache as a filter, so only descriptors that
      ' carry BindableAttribute(True) are expected to come back.
      Dim attributes() As Attribute = {New BindableAttribute(True)}
      ' Descriptors are taken from the type the application maps to the interface, not from
      ' GetType(Me), so a registered subclass can supply its own properties.
      Dim Props As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal)), attributes)
      ' Sort returns a new collection in the requested order and leaves Props unchanged, so the
      ' sorted result must be the one returned.
      Return Props.Sort(propertyNames)
    End Function
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Passing Nothing as the row creates an object that belongs to the container but is not yet
    ''' tied to an existing data row.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Serialization calls this constructor signature when it rebuilds the object, which the
    ''' Serializable attribute on the class relies on.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' Returns the ParentType of this object.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Names the collection type that holds these goals, so the base class and callers can tell
        ' which container this object belongs in.
        Return GetType(CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryGoals)
      End Get
    End Property
    ''' <summary>
    ''' Sales Territory Goal Id
    ''' </summary>
    <Description("Sales Territory Goal Id")> _
    Public Overridable Property SalesTerritoryGoalId() As Long _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.SalesTerritoryGoalId
      Get
        ' Getter returns Object, and Option Strict On requires the explicit CType; every typed
        ' property below follows the same pattern with its own column name.
        Return CType(Getter("SalesTerritoryGoalId"), Long)
      End Get
      Set(ByVal Value As Long)
        Setter("SalesTerritoryGoalId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Organization Id
    ''' </summary>
    <Description("Organization Id")> _
    Public Overridable Property OrganizationId() As String _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Organization Unit Id
    ''' </summary>
    <Description("Organization Unit Id")> _
    Public Overridable Property OrganizationUnitId() As String _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property
    ''' <summary>
    ''' Sales Territory
    ''' </summary>
    <Description("Sales Territory")> _
    Public Overridable Property SalesTerritory() As String _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.SalesTerritory
      Get
        Return CType(Getter("SalesTerritory"), String)
      End Get
      Set(ByVal Value As String)
        Setter("SalesTerritory", Value)
      End Set
    End Property
    ''' <summary>
    ''' Goal Period Code
    ''' </summary>
    <Description("Goal Period Code")> _
    Public Overridable Property GoalPeriodCode() As ICode _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.GoalPeriodCode
      Get
        ' The stored value is a code object that implements ICode, not plain text; use
        ' GoalPeriodCodeString when a string form is needed.
        Return CType(Getter("GoalPeriodCode"), ICode)
      End Get
      Set(ByVal Value As ICode)
        Setter("GoalPeriodCode", Value)
      End Set
    End Property
    Public Property GoalPeriodCodeString() As String
      Get
        ' The second argument True asks Getter for the string form of the code instead of the
        ' ICode object.
        Return CType(Getter("GoalPeriodCode", True), String)
      End Get
      Set(ByVal Value As String)
        ' The text is looked up in the code list reached through the current GoalPeriodCode value,
        ' and the resulting code object is assigned through the GoalPeriodCode property, so the
        ' change still passes through Setter.
        GoalPeriodCode = GoalPeriodCode.List(Value).ToCodeObject
      End Set
    End Property
    ''' <summary>
    ''' Begin Date
    ''' </summary>
    <Description("Begin Date")> _
    Public Overridable Property BeginDate() As DateTime _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.BeginDate
      Get
        Return CType(Getter("BeginDate"), DateTime)
      End Get
      Set(ByVal Value As DateTime)
        Setter("BeginDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' End Date
    ''' </summary>
    <Description("End Date")> _
    Public Overridable Property EndDate() As DateTime _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.EndDate
      Get
        Return CType(Getter("EndDate"), DateTime)
      End Get
      Set(ByVal Value As DateTime)
        Setter("EndDate", Value)
      End Set
    End Property
    ''' <summary>
    ''' Goal Amount
    ''' </summary>
    <Description("Goal Amount")> _
    Public Overridable Property GoalAmount() As Decimal _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.GoalAmount
      Get
        Return CType(Getter("GoalAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        Setter("GoalAmount", Value)
      End Set
    End Property
    ''' <summary>
    ''' Comments
    ''' </summary>
    <Description("Comments")> _
    Public Overridable Property Comments() As String _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.Comments
      Get
        Return CType(Getter("Comments"), String)
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property
    ''' <summary>
    ''' Added By
    ''' </summary>
    <Description("Added By")> _
    Public Overridable ReadOnly Property AddedBy() As String _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.AddedBy
      Get
        ' The audit columns expose only a getter, so callers cannot change them through this
        ' object; their values come from whatever the row holds.
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property
    ''' <summary>
    ''' Added On
    ''' </summary>
    <Description("Added On")> _
    Public Overridable ReadOnly Property AddedOn() As DateTime _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property
    ''' <summary>
    ''' Changed By
    ''' </summary>
    <Description("Changed By")> _
    Public Overridable ReadOnly Property ChangedBy() As String _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property
    ''' <summary>
    ''' Changed On
    ''' </summary>
    <Description("Changed On")> _
    Public Overridable ReadOnly Property ChangedOn() As DateTime _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property
    ''' <summary>
    ''' Concurrency Id
    ''' </summary>
    <Description("ConcurrencyId")> _
    Public Overridable ReadOnly Property ConcurrencyId() As Long _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.ConcurrencyId
      Get
        ' ConcurrencyId is read-only here and is kept with the row values, so it is never changed
        ' through this class.
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property
    ''' <summary>
    ''' Total Sales Territory Base Order Amount
    ''' </summary>
    <Description("Total Sales Territory Base Order Amount")> _
    Public Overridable ReadOnly Property TotalSalesTerritoryBaseOrderAmount() As Decimal _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.TotalSalesTerritoryBaseOrderAmount
      Get
        ' Each total is read straight from its Friend field, not through Getter, so these amounts
        ' never reflect row changes made with Setter.
        Return _TotalSalesTerritoryBaseOrderAmount
      End Get
    End Property
    ''' <summary>
    ''' Total Sales Territory Base Proforma Order Amount
    ''' </summary>
    <Description("Total Sales Territory Base Proforma Order Amount")> _
    Public Overridable ReadOnly Property TotalSalesTerritoryBaseProformaOrderAmount() As Decimal _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.TotalSalesTerritoryBaseProformaOrderAmount
      Get
        Return _TotalSalesTerritoryBaseProformaOrderAmount
      End Get
    End Property
    ''' <summary>
    ''' Total Sales Territory Base Cancelled Order Amount
    ''' </summary>
    <Description("Total Sales Territory Base Cancelled Order Amount")> _
    Public Overridable ReadOnly Property TotalSalesTerritoryBaseCancelledOrderAmount() As Decimal _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.TotalSalesTerritoryBaseCancelledOrderAmount
      Get
        Return _TotalSalesTerritoryBaseCancelledOrderAmount
      End Get
    End Property
    ''' <summary>
    ''' SalesTerritory Information
    ''' </summary>
    <Description("SalesTerritory Information")> _
    Public Overridable ReadOnly Property SalesTerritoryInfo() As CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory _
        Implements CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritoryGoal.SalesTerritoryInfo
      Get
        ' The related territory is fetched by the name "SalesTerritoryInfo" through Getter and
        ' cast to the territory interface; this name is not in the list in PropertyDescriptors, so
        ' it sorts after the listed columns.
        Return CType(Getter("SalesTerritoryInfo"), CALNENIX.API.SalesForceAutomationInfo.ISalesForceAutomationSalesTerritory)
      End Get
    End Property
  End Class

End Namespace
