' Represents one mobile notification message record as a business object that keeps no fields of
' its own: every property reads and writes through the inherited Getter and Setter, keyed by the
' property's name as a string. ContainerType ties each item to its collection class. The shared
' PropertyDescriptors function builds a fixed, ordered set of bindable property descriptors for
' data-binding code. All constructors only forward to BusinessObject, so the record can start
' empty, inside a collection, over a DataRow, from a schema, or from serialized data.
Option Strict On
Option Explicit On

Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports System.Runtime.Serialization
Imports System.Data
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces

Namespace NotificationServiceInfo
''' <summary>
''' The auto-generated Business Object Implementation Class for the Notificationservice Mobile Notification Message Business Object
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("Notificationservice Mobile Notification Message")> _
Public Class NotificationserviceMobileNotificationMessage
  Inherits BusinessObject
  Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage


#Region " Business Methods "

  ''' <summary>
  ''' Returns the class of the collection in which this item lives
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      ' Gives the collection type that holds these items, not this item's own type.
      Return GetType(NotificationserviceMobileNotificationMessages)
    End Get
  End Property

#Region " Properties "

  Public Overridable Property MessageId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageId
    Get
      ' The string key is the only link between this getter, the matching Setter call and the name
      ' listed in PropertyDescriptors, so all three must be spelled exactly the same.
      Return MyBase.Getter(Of Long)("MessageId")
    End Get
    Set(Value As Long)
      ' The value goes to the base class's store rather than a local field, so any change handling
      ' BusinessObject does happens there.
      MyBase.Setter("MessageId", Value)
    End Set
  End Property

  Public Overridable Property NotificationId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.NotificationId
    Get
      Return MyBase.Getter(Of Long)("NotificationId")
    End Get
    Set(Value As Long)
      MyBase.Setter("NotificationId", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MasterCustomerId
    Get
      Return MyBase.Getter(Of String)("MasterCustomerId")
    End Get
    Set(Value As String)
      MyBase.Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.SubCustomerId
    Get
      Return MyBase.Getter(Of Integer)("SubCustomerId")
    End Get
    Set(Value As Integer)
      MyBase.Setter("SubCustomerId", Value)
    End Set
  End Property

  Public Overridable Property MessageTitle() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageTitle
    Get
      Return MyBase.Getter(Of String)("MessageTitle")
    End Get
    Set(Value As String)
      MyBase.Setter("MessageTitle", Value)
    End Set
  End Property

  Public Overridable Property Url() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.Url
    Get
      Return MyBase.Getter(Of String)("Url")
    End Get
    Set(Value As String)
      MyBase.Setter("Url", Value)
    End Set
  End Property

  Public Overridable Property MessageActionLabel() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageActionLabel
    Get
      Return MyBase.Getter(Of String)("MessageActionLabel")
    End Get
    Set(Value As String)
      MyBase.Setter("MessageActionLabel", Value)
    End Set
  End Property

  Public Overridable Property MessageText() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageText
    Get
      Return MyBase.Getter(Of String)("MessageText")
    End Get
    Set(Value As String)
      MyBase.Setter("MessageText", Value)
    End Set
  End Property

  ''' <summary>
  ''' Date is a value type, so this property can never hand Nothing to callers; an unset date shows
  ''' up as whatever Date value the base Getter returns.
  ''' </summary>
  Public Overridable Property MessageDate() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageDate
    Get
      Return MyBase.Getter(Of Date)("MessageDate")
    End Get
    Set(Value As Date)
      MyBase.Setter("MessageDate", Value)
    End Set
  End Property

  Public Overridable Property MessageExpirationDate() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageExpirationDate
    Get
      Return MyBase.Getter(Of Date)("MessageExpirationDate")
    End Get
    Set(Value As Date)
      MyBase.Setter("MessageExpirationDate", Value)
    End Set
  End Property

  ''' <summary>
  ''' The flag is kept as text with no Boolean conversion here, so callers compare the stored string
  ''' themselves.
  ''' </summary>
  Public Overridable Property MessageViewedFlag() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageViewedFlag
    Get
      Return MyBase.Getter(Of String)("MessageViewedFlag")
    End Get
    Set(Value As String)
      MyBase.Setter("MessageViewedFlag", Value)
    End Set
  End Property

  Public Overridable Property MessageViewedDate() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.MessageViewedDate
    Get
      Return MyBase.Getter(Of Date)("MessageViewedDate")
    End Get
    Set(Value As Date)
      MyBase.Setter("MessageViewedDate", Value)
    End Set
  End Property

  ''' <summary>
  ''' The audit properties from here on have no setter, so their values only arrive through the base
  ''' class, for example from a DataRow, a schema or deserialization.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.AddedBy
    Get
      Return MyBase.Getter(Of String)("AddedBy")
    End Get
  End Property


  Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.AddedOn
    Get
      Return MyBase.Getter(Of Date)("AddedOn")
    End Get
  End Property


  Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.ChangedBy
    Get
      Return MyBase.Getter(Of String)("ChangedBy")
    End Get
  End Property


  Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.ChangedOn
    Get
      Return MyBase.Getter(Of Date)("ChangedOn")
    End Get
  End Property


  ''' <summary>
  ''' Read-only like the audit fields; nothing in this class changes it.
  ''' </summary>
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage.ConcurrencyId
    Get
      Return MyBase.Getter(Of Long)("ConcurrencyId")
    End Get
  End Property


#End Region

#Region " Properties Descriptors "
  ''' <summary> 
  ''' Returns a set of AttributeDescriptors for accessing the properties of this object.
  ''' </summary> 
  ''' <returns>The AttributeDescriptors to access the properties.</returns> 
  ''' <remarks>This method uses the TypeCache to avoid continuous use of Reflection at runtime</remarks>
  Shared Function PropertyDescriptors() As PropertyDescriptorCollection

    ' This one-element array is the filter passed to TypeCache.GetProperties, which asks for
    ' properties carrying BindableAttribute(True).
    Dim Attributes As Attribute() = New Attribute(0) {}
    Attributes(0) = New BindableAttribute(True)

    ' In VB an array bound of 16 gives 17 slots, indexed 0 to 16, one for each property listed
    ' below; adding a property means raising the bound and appending its name.
    Dim infos() As String = New String(16) {}
    infos(0) = "MessageId"
    infos(1) = "NotificationId"
    infos(2) = "MasterCustomerId"
    infos(3) = "SubCustomerId"
    infos(4) = "MessageTitle"
    infos(5) = "Url"
    infos(6) = "MessageActionLabel"
    infos(7) = "MessageText"
    infos(8) = "MessageDate"
    infos(9) = "MessageExpirationDate"
    infos(10) = "MessageViewedFlag"
    infos(11) = "MessageViewedDate"
    infos(12) = "AddedBy"
    infos(13) = "AddedOn"
    infos(14) = "ChangedBy"
    infos(15) = "ChangedOn"
    infos(16) = "ConcurrencyId"
    ' Descriptors are looked up for the type the application maps to the interface, not
    ' GetType(Me), so a different type registered for this interface is the one described.
    Dim col As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceMobileNotificationMessage)), Attributes)
    ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
    ' properties first, in the order of infos, and any others after them alphabetically, so bound
    ' grids get a stable column order.
    Return col.Sort(infos)
  End Function

#End Region


#End Region

#Region " Constructors "

  ''' <summary>
  ''' Creates a new empty instance of this type of object
  ''' </summary>
  Sub New()
  End Sub
  ''' <summary>
  ''' Constructs an empty instance of this object
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Links the new empty item to the collection passed in; the base class keeps that reference.
    MyBase.New(Container)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    ' Builds the object over an existing DataRow, so property values come from that row through
    ' the base Getter rather than being copied here.
    MyBase.New(Container, Row)
  End Sub

  ''' <summary>
  ''' Creates a new instance of this object with all default properties set from the given schema
  ''' </summary>
  ''' <param name="Schema">A Schema to populate properties with</param>
  Public Sub New(ByVal Schema As ISchema)
    ' Default property values come from the schema, handled entirely by the base constructor.
    MyBase.New(Schema)
  End Sub

#Region " Deserialization Constructor "
  ''' <summary>
  ''' Used during deserialization to deserialize an item from a stream.  You can customise this constructor
  ''' to add custom processing during this deserializing of this object.
  ''' </summary>
  ''' <param name="info">The SerializationInfo provided during serialization</param>
  ''' <param name="context">The StreamingContext provided during serialization</param>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    ' Together with the Serializable attribute, this signature is what the formatter calls to
    ' rebuild the object; removing it would break deserialization of this type.
    MyBase.New(info, context)
  End Sub
#End Region

#End Region

End Class
End Namespace
