#Region "Option Statements"

Option Explicit On
Option Strict On

#End Region

#Region "Imports statements"

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.AdvertisingInfo

#End Region

#Region "AdvertisementContact class"

Namespace AdvertisingInfo

<Serializable()>
<Description("Advertisement Contact")>
Public Class AdvertisementContact
  Inherits CALNENIX.API.Core.BusinessObject
  Implements IAdvertisementContact

#Region "Constructors"

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' No data row is passed, so the row argument is Nothing.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "Overridable methods"

  Public Overrides ReadOnly Property ContainerType As System.Type
    Get
      ' This ties each item to the AdvertisementContacts collection type.
      Return GetType(AdvertisementContacts)
    End Get
  End Property

#End Region

#Region "Public methods"

#Region "IAdvertisementContact"

#Region "Properties"

  ''' <summary>
  ''' This value property displays the advertising contact ID.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property AdvertisingAdvertisementContactId() As Long Implements IAdvertisementContact.AdvertisingAdvertisementContactId
    Get
      ' If Getter returns Nothing, the conversion yields 0.
      Return CType(Getter("AdvertisingAdvertisementContactId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("AdvertisingAdvertisementContactId", Value)
    End Set
  End Property

  ''' <summary>
  ''' This value property displays the advertisement ID.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property AdvertisementId() As Long Implements IAdvertisementContact.AdvertisementId
    Get
      Return CType(Getter("AdvertisementId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("AdvertisementId", Value)
    End Set
  End Property

  ''' <summary>
  ''' This code property displays the Contact Type code.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property ContactTypeCode() As CALNENIX.API.Core.ICode Implements IAdvertisementContact.ContactTypeCode
    Get
      Return CType(Getter("ContactTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("ContactTypeCode", Value)
    End Set
  End Property
  ''' <summary>
  ''' This code property displays the Contact Type code.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Property ContactTypeCodeString() As String Implements IAdvertisementContact.ContactTypeCodeString
    Get
      ' This reads the same ContactTypeCode slot as the property above, through the two-argument
      ' Getter, and returns the result as a String.
      Return CType(Getter("ContactTypeCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' This requires ContactTypeCode to already hold a code, because the new value is looked up
      ' through its List.
      ContactTypeCode = ContactTypeCode.List(Value).ToCodeObject()
    End Set
  End Property

  ''' <summary>
  ''' This value property displays the contact's name.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property ContactName() As String Implements IAdvertisementContact.ContactName
    Get
      Return CType(Getter("ContactName"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ContactName", Value)
    End Set
  End Property

  ''' <summary>
  ''' This value property displays the contact's phone number.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property ContactPhone() As String Implements IAdvertisementContact.ContactPhone
    Get
      Return CType(Getter("ContactPhone"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ContactPhone", Value)
    End Set
  End Property

  ''' <summary>
  ''' This value property displays the contact's fax number.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property ContactFax() As String Implements IAdvertisementContact.ContactFax
    Get
      Return CType(Getter("ContactFax"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ContactFax", Value)
    End Set
  End Property

  ''' <summary>
  ''' This value property displays the contact's email address.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property ContactEmailAddress() As String Implements IAdvertisementContact.ContactEmailAddress
    Get
      Return CType(Getter("ContactEmailAddress"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ContactEmailAddress", Value)
    End Set
  End Property

  ''' <summary>
  ''' This value property displays any comments about the contact.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable Property ContactComments() As String Implements IAdvertisementContact.ContactComments
    Get
      Return CType(Getter("ContactComments"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ContactComments", Value)
    End Set
  End Property

  ''' <summary>
  ''' This value property displays the name of the person who added the contacts.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable ReadOnly Property AddedBy() As String Implements IAdvertisementContact.AddedBy
    Get
      ' The audit fields have no setter here, so callers can only read them.
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property

  ''' <summary>
  ''' This value property displays the date the record was added.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable ReadOnly Property AddedOn() As Date Implements IAdvertisementContact.AddedOn
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property

  ''' <summary>
  ''' This value property displays the name of the person who last modified the record.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable ReadOnly Property ChangedBy() As String Implements IAdvertisementContact.ChangedBy
    Get
      Return CType(Getter("ChangedBy"), String)
    End Get
  End Property

  ''' <summary>
  ''' This value property displays the date the record was last modified.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable ReadOnly Property ChangedOn() As Date Implements IAdvertisementContact.ChangedOn
    Get
      ' ChangedOn is not required, so an unset value reads as the default Date.
      Return CType(Getter("ChangedOn"), Date)
    End Get
  End Property

  ''' <summary>
  ''' This value property displays the concurrency ID.
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  <Bindable(True)>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IAdvertisementContact.ConcurrencyId
    Get
      Return CType(Getter("ConcurrencyId"), Long)
    End Get
  End Property

#End Region

#End Region

#End Region

#Region "Public shared methods"

  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
    ' An upper bound of 12 gives 13 slots, indexes 0 to 12, one for each property below. Adding a
    ' property means raising this bound.
    Dim PropertyNames(12) As String
    Dim Attributes(0) As System.Attribute

    PropertyNames(0) = "AdvertisingAdvertisementContactId"
    PropertyNames(1) = "AdvertisementId"
    PropertyNames(2) = "ContactTypeCode"
    PropertyNames(3) = "ContactName"
    PropertyNames(4) = "ContactPhone"
    PropertyNames(5) = "ContactFax"
    PropertyNames(6) = "ContactEmailAddress"
    PropertyNames(7) = "ContactComments"
    PropertyNames(8) = "AddedBy"
    PropertyNames(9) = "AddedOn"
    PropertyNames(10) = "ChangedBy"
    PropertyNames(11) = "ChangedOn"
    PropertyNames(12) = "ConcurrencyId"

    ' Only properties marked Bindable(True) are returned, so a property without that attribute is
    ' left out.
    Attributes(0) = New System.ComponentModel.BindableAttribute(True)

    Dim Properties As PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IAdvertisementContact)), Attributes)

    ' Named properties come first, in the order of the array above; any others follow in the
    ' default alphabetical order.
    Return Properties.Sort(PropertyNames)
  End Function

#End Region

End Class

#End Region

End Namespace
