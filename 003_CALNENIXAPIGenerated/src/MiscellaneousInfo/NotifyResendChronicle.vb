' Represents one NOTIFY_RESEND_CHRONICLE record as a business object. Each property reads and
' writes a named field through the base class Getter and Setter, not through private fields. An
' instance can be built empty, attached to a collection with or without a DataRow, from a schema,
' or from serialization. It reports NotifyResendChronicles as its container so the framework can
' pair the item with its list. The shared PropertyDescriptors function exposes the bindable
' properties in a fixed order for data binding.
Imports MiscInfo = CALNENIX.API.MiscellaneousInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Data          'ADO.NET namespace

Imports CALNENIX.API.Core
Namespace MiscellaneousInfo
''' <summary>
''' Notify Resend Chronicle
''' </summary>
<Serializable(), _
 Description("Notify Resend Chronicle")> _
Public Class NotifyResendChronicle
    Inherits BusinessObject
    Implements MiscInfo.INotifyResendChronicle

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object knows its owning collection but starts with no row
    ''' handed to the base class.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This is the deserialization constructor that the Serializable pattern with custom state
    ''' uses; restoring the fields is left entirely to BusinessObject.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the list type that owns this item; that list's InitializeClass registers this item's
    ''' interface in turn, so the two classes must stay in step.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(NotifyResendChronicles)
        End Get
    End Property

#End Region

#Region " IBo Propeties, Methods and Events "

    ''' <summary>
    ''' Each getter converts the base Getter result with CType, so a Nothing becomes 0 for Long,
    ''' while a DBNull value would raise InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property ResendId() As Long Implements MiscInfo.INotifyResendChronicle.ResendId
        Get
            Return CType(Getter("ResendId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Setter and Getter locate the value by the string field name, so "MessageId" must match the
    ''' Name given for this column in the collection schema exactly.
    ''' </summary>
    Public Overridable Property MessageId() As Long Implements MiscInfo.INotifyResendChronicle.MessageId
        Get
            Return CType(Getter("MessageId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("MessageId", Value)
        End Set
    End Property

    Public Overridable Property NotificationId() As Long Implements MiscInfo.INotifyResendChronicle.NotificationId
        Get
            Return CType(Getter("NotificationId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("NotificationId", Value)
        End Set
    End Property

    Public Overridable Property EmailAddress() As String Implements MiscInfo.INotifyResendChronicle.EmailAddress
        Get
            Return CType(Getter("EmailAddress"), String)
        End Get
        Set(ByVal Value As String)
            Setter("EmailAddress", Value)
        End Set
    End Property

    Public Overridable Property MessageSubject() As String Implements MiscInfo.INotifyResendChronicle.MessageSubject
        Get
            Return CType(Getter("MessageSubject"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MessageSubject", Value)
        End Set
    End Property

    Public Overridable Property MessageText() As String Implements MiscInfo.INotifyResendChronicle.MessageText
        Get
            Return CType(Getter("MessageText"), String)
        End Get
        Set(ByVal Value As String)
            Setter("MessageText", Value)
        End Set
    End Property

    ''' <summary>
    ''' The collection schema gives this field a DefaultValue of False.
    ''' </summary>
    Public Overridable Property ProcessedFlag() As Boolean Implements MiscInfo.INotifyResendChronicle.ProcessedFlag
        Get
            Return CType(Getter("ProcessedFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ProcessedFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit and concurrency fields from here down to ConcurrencyId have no setter, so callers
    ''' of this class can read them but cannot assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements MiscInfo.INotifyResendChronicle.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements MiscInfo.INotifyResendChronicle.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements MiscInfo.INotifyResendChronicle.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    ''' <summary>
    ''' ChangedOn is not marked required in the schema; if Getter returns Nothing, CType yields
    ''' Date.MinValue.
    ''' </summary>
    Public Overridable ReadOnly Property ChangedOn() As Date Implements MiscInfo.INotifyResendChronicle.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As String Implements MiscInfo.INotifyResendChronicle.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), String)
        End Get
    End Property

    Public Overridable Property Attachments() As String Implements MiscInfo.INotifyResendChronicle.Attachments
        Get
            Return CType(Getter("Attachments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Attachments", Value)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Returns descriptors for the bindable properties of whatever type app maps the item interface
    ''' to, listed first in the order given below.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' PropertyNames(12) declares 13 slots, indexes 0 to 12, one per property; a new property
        ' needs a higher bound and its own entry.
        Dim PropertyNames(12) As String
        Dim FilterAttributes(0) As System.Attribute


        PropertyNames(0) = "ResendId"
        PropertyNames(1) = "MessageId"
        PropertyNames(2) = "NotificationId"
        PropertyNames(3) = "EmailAddress"
        PropertyNames(4) = "MessageSubject"
        PropertyNames(5) = "MessageText"
        PropertyNames(6) = "ProcessedFlag"
        PropertyNames(7) = "AddedBy"
        PropertyNames(8) = "AddedOn"
        PropertyNames(9) = "ChangedBy"
        PropertyNames(10) = "ChangedOn"
        PropertyNames(11) = "ConcurrencyId"
        PropertyNames(12) = "Attachments"

        ' The type cache lookup returns only properties that carry Bindable(True).
        FilterAttributes(0) = New BindableAttribute(True)
        Dim descriptors As PropertyDescriptorCollection = app.TypeCache.GetProperties(app.GetAPITypeForInterface(GetType(MiscInfo.INotifyResendChronicle)), FilterAttributes)
        ' PropertyDescriptorCollection.Sort with a name array puts those names first, in array
        ' order, and sorts any remaining properties alphabetically after them.
        Return descriptors.Sort(PropertyNames)
    End Function

End Class
End Namespace
