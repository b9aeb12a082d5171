Imports System.Data
Imports System.Runtime.Serialization
Imports System.ComponentModel

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports System.Reflection

Namespace CustomerInfo

  '''<summary>
  ''' Customer Special Need
  '''</summary>
  <Serializable()> _
  <Description("Customer Special Need")> _
  Public Class CustomerSpecialNeed
    Inherits BusinessObject
    Implements ICustomerSpecialNeed

    ''' <summary>
    ''' Serialization, the container, a data row and a schema are the four ways to build an item;
    ''' each only hands its argument to BusinessObject.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Names the collection type this item belongs to, so it must stay in step with the
        ' CustomerSpecialNeeds class.
        Return GetType(CustomerSpecialNeeds)
      End Get
    End Property

    '''<summary>
    ''' Returns the customer ID.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property MasterCustomerId() As String Implements ICustomerSpecialNeed.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the sub customer ID.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property SubCustomerId() As Integer Implements ICustomerSpecialNeed.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the subsystem.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property Subsystem() As String Implements ICustomerSpecialNeed.Subsystem
      Get
        Return Getter("Subsystem")
      End Get
      Set(ByVal Value As String)
        Setter("Subsystem", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the special need code.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property NeedCode() As ICode Implements ICustomerSpecialNeed.NeedCode
      Get
        Return Getter("NeedCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("NeedCode", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the special need code as a string.
    '''</summary>
    Public Property NeedCodeString() As String
      Get
        ' The overload with True is used here because this property returns the code as a String
        ' rather than as an ICode.
        Return Getter("NeedCode", True)
      End Get
      Set(ByVal Value As String)
        ' The string is looked up in the list of the current NeedCode, so NeedCode must not be
        ' Nothing before this setter runs, or the call fails with a NullReferenceException.
        Me.NeedCode = Me.NeedCode.List(Value).ToCodeObject
      End Set
    End Property

    '''<summary>
    ''' Returns the special need type code.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property NeedTypeCode() As ICode Implements ICustomerSpecialNeed.NeedTypeCode
      Get
        Return Getter("NeedTypeCode")
      End Get
      Set(ByVal Value As ICode)
        Setter("NeedTypeCode", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the special need type code as a string.
    '''</summary>
    Public Property NeedTypeCodeString() As String
      Get
        Return Getter("NeedTypeCode", True)
      End Get
      Set(ByVal Value As String)
        ' Same rule as NeedCodeString: the lookup goes through the current NeedTypeCode, which
        ' must already be set.
        Me.NeedTypeCode = Me.NeedTypeCode.List(Value).ToCodeObject
      End Set
    End Property

    '''<summary>
    ''' Returns the description.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property Description() As String Implements ICustomerSpecialNeed.Description
      Get
        Return Getter("Description")
      End Get
      Set(ByVal Value As String)
        Setter("Description", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the comments.
    '''</summary>
    <Browsable(False)>
    Public Overridable Property Comments() As String Implements ICustomerSpecialNeed.Comments
      Get
        Return Getter("Comments")
      End Get
      Set(ByVal Value As String)
        Setter("Comments", Value)
      End Set
    End Property

    '''<summary>
    ''' Returns the name of the person who created the record.
    '''</summary>
    <Browsable(False)>
    Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerSpecialNeed.AddedBy
      Get
        ' The audit fields have no setter here; their values come only through Getter.
        Return Getter("AddedBy")
      End Get
    End Property

    '''<summary>
    ''' Returns the date the record was created.
    '''</summary>
    <Browsable(False)>
    Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerSpecialNeed.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    '''<summary>
    ''' Returns the name of the person who last modified the record.
    '''</summary>
    <Browsable(False)>
    Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerSpecialNeed.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    '''<summary>
    ''' Returns the date the record was last modified.
    '''</summary>
    <Browsable(False)>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerSpecialNeed.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    '''<summary>
    ''' Returns the concurrency ID.
    '''</summary>
    <Browsable(False)>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ICustomerSpecialNeed.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' Returns the bindable properties in a fixed display order rather than in reflection order.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim pd As PropertyDescriptorCollection
      Dim ga() As Attribute
      ' In VB the bound is the upper index, so this holds 12 names (0 to 11); raise it when a name
      ' is added.
      Dim props(11) As String

      ReDim ga(0)

      props(0) = "MasterCustomerId"
      props(1) = "SubCustomerId"
      props(2) = "Subsystem"
      props(3) = "NeedCode"
      props(4) = "NeedTypeCode"
      props(5) = "Description"
      props(6) = "Comments"
      props(7) = "AddedBy"
      props(8) = "AddedOn"
      props(9) = "ChangedBy"
      props(10) = "ChangedOn"
      props(11) = "ConcurrencyId"

      ' Only properties carrying Bindable(True) are collected.
      ga(0) = New BindableAttribute(True)
      ' Uses the type registered for ICustomerSpecialNeed, which need not be this class, so a
      ' registered subclass supplies its own properties.
      pd = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerSpecialNeed)), ga)
      ' Sort puts the listed names first in array order; any other descriptors follow in the
      ' default sort.
      Return pd.Sort(props)
    End Function

  End Class 'CustomerSpecialNeed

End Namespace
