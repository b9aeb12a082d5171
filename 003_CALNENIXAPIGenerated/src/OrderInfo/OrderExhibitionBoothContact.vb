' Represents one exhibition booth contact on an order line as a business object. Most properties
' read and write values by field name through the inherited Getter and Setter instead of keeping
' their own backing fields. Every constructor hands its arguments straight to BusinessObject, so
' building an instance from a collection, a DataRow, a schema or serialized data is left to the
' base class. Two values, ContactTypeList and MastCustSubCustID, are kept in Friend fields
' instead. The shared PropertyDescriptors function gives data binding a fixed order of bindable
' properties.
#Region "Using directives"
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
#End Region

Namespace OrderInfo
  <Serializable, Description("Order Exhibition Booth Contact")> _
  Public Class OrderExhibitionBoothContact
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact


#Region "Constructors"
    Public Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.new(Container)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' This is the constructor signature used when deserializing through ISerializable, which goes
    ''' with the Serializable attribute on the class. It forwards both arguments unchanged to the
    ''' base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
#End Region


#Region "IOrderExhibitionBoothContact Interface Implementation"
#Region "Base properties"
    ''' <summary>
    ''' Returns the type of the collection class that holds these objects, so the base class can
    ''' refer to its container type without an instance.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        Return GetType(CALNENIX.API.Generated.OrderInfo.OrderExhibitionBoothContacts)
      End Get
    End Property

    Public Overridable Property OrderExhibitionBoothContactId() As Long Implements IOrderExhibitionBoothContact.OrderExhibitionBoothContactId
      Get
        ' The key passed to Getter and Setter is the property's own name, and the same string
        ' appears in the descriptions list below, so renaming a field means changing both places.
        Return Getter("OrderExhibitionBoothContactId")
      End Get
      Set(ByVal Value As Long)
        Setter("OrderExhibitionBoothContactId", Value)
      End Set
    End Property

    Public Overridable Property OrderNumber() As String Implements IOrderExhibitionBoothContact.OrderNumber
      Get
        Return Getter("OrderNumber")
      End Get
      Set(ByVal Value As String)
        Setter("OrderNumber", Value)
      End Set
    End Property

    Public Overridable Property OrderLineNumber() As Integer Implements IOrderExhibitionBoothContact.OrderLineNumber
      Get
        Return Getter("OrderLineNumber")
      End Get
      Set(ByVal Value As Integer)
        Setter("OrderLineNumber", Value)
      End Set
    End Property

    Public Overridable Property ContactCode() As CALNENIX.API.Core.ICode Implements IOrderExhibitionBoothContact.ContactCode
      Get
        Return Getter("ContactCode")
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("ContactCode", Value)
      End Set
    End Property
    ''' <summary>
    ''' Gives ContactCode a string form for callers that work with text, and is not part of the
    ''' interface. The getter passes True as a second argument to Getter. The setter looks up Value
    ''' in the list of the current ContactCode and assigns the converted code through the
    ''' ContactCode property, so it reuses that Setter path. A code must already be assigned before
    ''' this setter is used.
    ''' </summary>
    Public Property ContactCodeString() As String
      Get
        Return Getter("ContactCode", True)
      End Get
      Set(ByVal Value As String)
        ContactCode = ContactCode.List.Item(Value).ToCodeObject()
      End Set
    End Property

    Public Overridable Property ContactName() As String Implements IOrderExhibitionBoothContact.ContactName
      Get
        Return Getter("ContactName")
      End Get
      Set(ByVal Value As String)
        Setter("ContactName", Value)
      End Set
    End Property

    Public Overridable Property ContactEmail() As String Implements IOrderExhibitionBoothContact.ContactEmail
      Get
        Return Getter("ContactEmail")
      End Get
      Set(ByVal Value As String)
        Setter("ContactEmail", Value)
      End Set
    End Property

    Public Overridable Property ContactFax() As String Implements IOrderExhibitionBoothContact.ContactFax
      Get
        Return Getter("ContactFax")
      End Get
      Set(ByVal Value As String)
        Setter("ContactFax", Value)
      End Set
    End Property

    Public Overridable Property ContactPhone() As String Implements IOrderExhibitionBoothContact.ContactPhone
      Get
        Return Getter("ContactPhone")
      End Get
      Set(ByVal Value As String)
        Setter("ContactPhone", Value)
      End Set
    End Property

    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setters here, so they can only be read through
    ''' this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IOrderExhibitionBoothContact.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderExhibitionBoothContact.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderExhibitionBoothContact.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderExhibitionBoothContact.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderExhibitionBoothContact.ConcurrencyId
      Get
        Return Getter("ConcurrencyId")
      End Get
    End Property

    ''' <summary>
    ''' Held in a Friend field instead of going through Getter, so it is not among the descriptor
    ''' names below, and code in the same assembly can assign it directly.
    ''' </summary>
    Friend _ContactTypeList As CALNENIX.API.Core.ICodeList
    Public Overridable Property ContactTypeList() As CALNENIX.API.Core.ICodeList
      Get
        Return _ContactTypeList
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICodeList)
        _ContactTypeList = Value
      End Set
    End Property

    ''' <summary>
    ''' Read-only, and not in the descriptor names, so it is not part of the bound column order.
    ''' </summary>
    Public Overridable ReadOnly Property OrderDetailInfo() As CALNENIX.API.OrderInfo.IOrderDetail Implements IOrderExhibitionBoothContact.OrderDetailInfo
      Get
        Return Getter("OrderDetailInfo")
      End Get
    End Property

    Public Overridable Property ContactType() As String Implements IOrderExhibitionBoothContact.ContactType
      Get
        Return Getter("ContactType")
      End Get
      Set(ByVal Value As String)
        Setter("ContactType", Value)
      End Set
    End Property

    Public Overridable Property MasterCustomerId() As String Implements IOrderExhibitionBoothContact.MasterCustomerId
      Get
        Return Getter("MasterCustomerId")
      End Get
      Set(ByVal Value As String)
        Setter("MasterCustomerId", Value)
      End Set
    End Property

    Public Overridable Property SubCustomerId() As Integer Implements IOrderExhibitionBoothContact.SubCustomerId
      Get
        Return Getter("SubCustomerId")
      End Get
      Set(ByVal Value As Integer)
        Setter("SubCustomerId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string. The property has no setter, so only code in the same assembly
    ''' that writes this Friend field changes it.
    ''' </summary>
    Friend _MastCustSubCustID As String = String.Empty
    Public Overridable ReadOnly Property MastCustSubCustID() As String Implements IOrderExhibitionBoothContact.MastCustSubCustID
      Get
        Return _MastCustSubCustID
      End Get
    End Property
#End Region
#End Region


#Region "Property Descriptors"
    ''' <summary>
    ''' Shared, so binding code can get descriptors without an instance. It marks every requested
    ''' property Bindable(True) and orders the result by the names listed.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim attributes(0) As System.Attribute
      ' The upper bound 15 gives sixteen slots, one per name below. Adding a bindable property
      ' needs both a larger bound and a new entry.
      Dim descriptions(15) As String
      attributes(0) = New ComponentModel.BindableAttribute(True)

      descriptions(0) = "OrderExhibitionBoothContactId"
      descriptions(1) = "OrderNumber"
      descriptions(2) = "OrderLineNumber"
      descriptions(3) = "ContactCode"
      descriptions(4) = "ContactName"
      descriptions(5) = "ContactEmail"
      descriptions(6) = "ContactFax"
      descriptions(7) = "ContactPhone"
      descriptions(8) = "AddedBy"
      descriptions(9) = "AddedOn"
      descriptions(10) = "ChangedBy"
      descriptions(11) = "ChangedOn"
      descriptions(12) = "ConcurrencyId"
      descriptions(13) = "ContactType"
      descriptions(14) = "MasterCustomerId"
      descriptions(15) = "SubCustomerId"

      ' The type is resolved from the interface by App.GetAPITypeForInterface rather than taken
      ' from GetType(Me). PropertyDescriptorCollection.Sort with a string array puts the named
      ' properties first in array order, and any others follow alphabetically.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderExhibitionBoothContact)), attributes).Sort(descriptions)
    End Function
#End Region

  End Class
End Namespace
