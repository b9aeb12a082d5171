Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace CustomerInfo

''' <summary>
''' This class provides the generated methods for the CustomerSegmentMember class.
''' </summary>
<Serializable(), [Description]("Customer Segment Member")> _
Public Class CustomerSegmentMember
Inherits BusinessObject
Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember

#Region " Class Implementation "

    ''' <summary>
    ''' Maps one segment membership row: the segment, the customer (master and sub ID), the rule
    ''' code with its two qualifiers, organization fields, link IDs and read-only audit fields.
    ''' </summary>
    Public Sub New()
        MyBase.New()    
    End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so this overload supplies no DataRow.
  ''' </summary>
  Public Sub New(Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

  Public Sub New(Schema As ISchema)
    MyBase.New(Schema)
  End Sub

    ''' <summary>
    ''' Deserialization constructor. Keep the (SerializationInfo, StreamingContext) signature,
    ''' because the runtime's serialization pattern finds the constructor by it.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            ' Ties this item to its collection type. The view item below pairs with its own list
            ' in the same way.
            Return GetType(CustomerSegmentMembers)
        End Get
    End Property
#End Region

#Region "Generated Property Accessors"

  ''' <summary>
  ''' This property determines the database value of CustomerSegmentId.
  ''' </summary>
  ''' <returns>Object representing the Customer Segment Id property.</returns>
  Public Overridable Property CustomerSegmentId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.CustomerSegmentId
    Get
      ' Each accessor reads and writes by a string key that must equal the property name in the
      ' schema. A misspelt key is not caught at compile time.
      Return CType(Getter("CustomerSegmentId"),  Long )
    End Get
    Set(ByVal Value As Long)
        Setter("CustomerSegmentId", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of MasterCustomerId.
  ''' </summary>
  ''' <returns>Object representing the Customer Id property.</returns>
  Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.MasterCustomerId
    Get
      Return CType(Getter("MasterCustomerId"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of SubCustomerId.
  ''' </summary>
  ''' <returns>Object representing the Sub Customer Id property.</returns>
  Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.SubCustomerId
    Get
      Return CType(Getter("SubCustomerId"),  Integer )
    End Get
    Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
    End Set
  End Property


  Public Overridable Property SegmentRuleCode() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.SegmentRuleCode
    Get
      Return CType(Getter("SegmentRuleCode"),  ICode )
    End Get
    Set(ByVal Value As ICode)
        Setter("SegmentRuleCode", Value)
    End Set
  End Property


    Public Property SegmentRuleCodeString() As String
        Get
          ' This property is not Overridable and not part of ICustomerSegmentMember, so only
          ' callers holding the concrete type can use the string form.
          Return CType(Getter("SegmentRuleCode", True),  String)
        End Get
        Set(ByVal Value As String)
            ' Resolves the text through the List of the current SegmentRuleCode object, so a code
            ' object must already be present. The resulting code is then stored through the
            ' SegmentRuleCode setter.
            SegmentRuleCode = SegmentRuleCode.List(Value).ToCodeObject()
        End Set
    End Property

  ''' <summary>
  ''' This property determines the database value of SegmentQualifier1.
  ''' </summary>
  ''' <returns>Object representing the Segment Qualifier1 property.</returns>
  Public Overridable Property SegmentQualifier1() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.SegmentQualifier1
    Get
      Return CType(Getter("SegmentQualifier1"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("SegmentQualifier1", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of SegmentQualifier2.
  ''' </summary>
  ''' <returns>Object representing the Segment Qualifier2 property.</returns>
  Public Overridable Property SegmentQualifier2() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.SegmentQualifier2
    Get
      Return CType(Getter("SegmentQualifier2"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("SegmentQualifier2", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of AddedBy.
  ''' </summary>
  ''' <returns>Object representing the Added By property.</returns>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.AddedBy
    Get
      ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, so this class
      ' never changes them. Their values come only from the base object's data.
      Return CType(Getter("AddedBy"),  String )
    End Get
  End Property


  ''' <summary>
  ''' This property determines the database value of AddedOn.
  ''' </summary>
  ''' <returns>Object representing the Added On property.</returns>
    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.AddedOn
    Get
      Return CType(Getter("AddedOn"),  Date )
    End Get
  End Property


  ''' <summary>
  ''' This property determines the database value of ChangedBy.
  ''' </summary>
  ''' <returns>Object representing the Changed By property.</returns>
  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.ChangedBy
    Get
      Return CType(Getter("ChangedBy"),  String )
    End Get
  End Property


  ''' <summary>
  ''' This property determines the database value of ChangedOn.
  ''' </summary>
  ''' <returns>Object representing the Changed On property.</returns>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.ChangedOn
    Get
      Return CType(Getter("ChangedOn"),  Date )
    End Get
  End Property


  ''' <summary>
  ''' This property determines the database value of ConcurrencyId.
  ''' </summary>
  ''' <returns>Object representing the Concurrency Id property.</returns>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"),  Long )
    End Get
  End Property


  ''' <summary>
  ''' This property determines the database value of Organizational Unit.
  ''' </summary>
  ''' <returns>Object representing the Organizational Unit property.</returns>
  Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of Organization.
  ''' </summary>
  ''' <returns>Object representing the Organization property.</returns>
  Public Overridable Property OrganizationId() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.OrganizationId
    Get
      Return CType(Getter("OrganizationId"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("OrganizationId", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of Segment Link Id #1.
  ''' </summary>
  ''' <returns>Object representing the Segment Link Id #1 property.</returns>
  Public Overridable Property SegmentLinkId1() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.SegmentLinkId1
    Get
      Return CType(Getter("SegmentLinkId1"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("SegmentLinkId1", Value)
    End Set
  End Property


  ''' <summary>
  ''' This property determines the database value of Segment Link Id #2.
  ''' </summary>
  ''' <returns>Object representing the Segment Link Id #2 property.</returns>
  Public Overridable Property SegmentLinkId2() As String Implements CALNENIX.API.CustomerInfo.ICustomerSegmentMember.SegmentLinkId2
    Get
      Return CType(Getter("SegmentLinkId2"),  String )
    End Get
    Set(ByVal Value As String)
        Setter("SegmentLinkId2", Value)
    End Set
  End Property


    Public Overloads Shared Function PropertyDescriptors() As  PropertyDescriptorCollection
      ' This array fixes the display order. Sort puts the listed names first, in this order, and
      ' any other bindable property after them alphabetically. Listed names that are not in the
      ' collection are ignored.
      Dim properties() As String = {"CustomerSegmentId","MasterCustomerId","SubCustomerId","SegmentRuleCode","SegmentQualifier1","SegmentQualifier2","AddedBy","AddedOn","ChangedBy","ChangedOn","ConcurrencyId","OrganizationUnitId","OrganizationId","SegmentLinkId1","SegmentLinkId2"}
      Dim attributes() As Attribute = { New BindableAttribute(True) }
      ' Properties are read from the type the application maps to ICustomerSegmentMember, which
      ' may differ from this class, and are filtered by Bindable(True).
      Dim PropertyCollection As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSegmentMember)), attributes)
      Return PropertyCollection.Sort(properties)
    End Function

#End Region

End Class

End Namespace
