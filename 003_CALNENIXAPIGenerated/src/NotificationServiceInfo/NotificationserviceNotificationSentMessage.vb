Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.NotificationServiceInfo


Namespace NotificationServiceInfo

    ''' <summary>
    ''' Notificationservice Notification Sent Message
    ''' </summary>
    <Serializable(), Description("Notificationservice Notification Sent Message")>
    Public Class NotificationserviceNotificationSentMessage
        Inherits Core.BusinessObject
        Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage

#Region "Constructors"
        ''' <summary>
        ''' Initializes a new instance of the NotificationserviceNotificationSentMessage class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the NotificationserviceNotificationSentMessage class.
        ''' </summary>
        ''' <param name="Container">Interface to the base business object collection that contains the item.</param>
        Public Sub New(Container As Core.IBusinessObjectCollection)
            ' An item created inside a container starts with no data row, so Nothing is passed in
            ' its place.
            MyBase.New(Container, Nothing)
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the NotificationserviceNotificationSentMessage class.
        ''' </summary>
        ''' <param name="Container">Interface to the base business object collection that contains the item.</param>
        ''' <param name="Row">The data row used to create the business object.</param>
        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            ' This form wraps an existing data row, for items loaded from the table.
            MyBase.New(Container, Row)
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the NotificationserviceNotificationSentMessage class.
        ''' </summary>
        ''' <param name="Schema">Schema describing the object.</param>
        Public Sub New(Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' Initializes a new instance of the NotificationserviceNotificationSentMessage class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            ' This matches the signature that serialization uses to rebuild an instance. Keep it
            ' while the class is marked Serializable.
            MyBase.New(info, context)
        End Sub
#End Region

#Region "Properties"
        ''' <summary>
        ''' ContainerType identifies the type of the object's container.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' Ties each message to its collection class, the one whose InitializeSchema
                ' defines the names read by Getter below.
                Return GetType(NotificationserviceNotificationSentMessages)
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the message ID.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the message ID.")>
        Public Overridable ReadOnly Property MessageId() As Long Implements INotificationserviceNotificationSentMessage.MessageId
            Get
                ' Each Getter key must match a property Name in the collection's InitializeSchema
                ' exactly. Renaming one side alone breaks the lookup.
                Return Getter("MessageId")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the notification ID.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the notification ID.")>
        Public Overridable ReadOnly Property NotificationId() As Long Implements INotificationserviceNotificationSentMessage.NotificationId
            Get
                Return Getter("NotificationId")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the session ID.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the session ID.")>
        Public Overridable ReadOnly Property Sessionid() As String Implements INotificationserviceNotificationSentMessage.Sessionid
            Get
                Return Getter("Sessionid")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the unique ID.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the unique ID.")>
        Public Overridable ReadOnly Property Uniqueid() As String Implements INotificationserviceNotificationSentMessage.Uniqueid
            Get
                Return Getter("Uniqueid")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the email address.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the email address.")>
        Public Overridable ReadOnly Property EmailAddress() As String Implements INotificationserviceNotificationSentMessage.EmailAddress
            Get
                Return Getter("EmailAddress")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the Message subject.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the Message subject.")>
        Public Overridable ReadOnly Property MessageSubject() As String Implements INotificationserviceNotificationSentMessage.MessageSubject
            Get
                Return Getter("MessageSubject")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the message text.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the message text.")>
        Public Overridable ReadOnly Property MessageText() As String Implements INotificationserviceNotificationSentMessage.MessageText
            Get
                Return Getter("MessageText")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the name of the person who created the record.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the name of the person who created the record.")>
        Public Overridable ReadOnly Property AddedBy() As String Implements INotificationserviceNotificationSentMessage.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the date the record was created.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the date the record was created.")>
        Public Overridable ReadOnly Property AddedOn() As Date Implements INotificationserviceNotificationSentMessage.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the name of the person who last modified the record.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the name of the person who last modified the record.")>
        Public Overridable ReadOnly Property ChangedBy() As String Implements INotificationserviceNotificationSentMessage.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the date the record was last modified.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the date the record was last modified.")>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements INotificationserviceNotificationSentMessage.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property


        ''' <summary>
        ''' This value property displays the concurrency ID.
        ''' </summary>
        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        <Description("This value property displays the concurrency ID.")>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements INotificationserviceNotificationSentMessage.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property


        '''<summary>
        '''This list property displays the details information for the given message.
        '''</summary>
        ''' <remarks>
        ''' Actions that want to access the property's value should use this representation.
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </remarks>
        <Description("")>
        Public Overridable ReadOnly Property Details() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessageDetails Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage.Details
            Get
                ' Details and NotificationInfo are list properties defined by relationships in the
                ' schema, matched on MessageId and NotificationId.
                Return Getter("Details")
            End Get
        End Property

        '''<summary>
        '''This list property displays information about the notification.
        '''</summary>
        ''' <remarks>
        ''' Actions that want to access the property's value should use this representation.
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </remarks>
        <Description("This list property displays information about the notification.")>
        Public Overridable ReadOnly Property NotificationInfo() As CALNENIX.API.NotificationServiceInfo.INotificationserviceNotification Implements CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage.NotificationInfo
            Get
                Return Getter("NotificationInfo")
            End Get
        End Property


        ''' <value>  Actions that want to access the property's value should use this representation.
        ''' </value>
        ''' <returns>
        ''' The methods take no arguments except in the case of objects whose values are implemented as arrays.
        ''' </returns>
        Public Overridable Property Attachments() As String
            Get
                ' Attachments has no Implements clause, so it is reachable only through this
                ' class, not through INotificationserviceNotificationSentMessage.
                Return Getter("Attachments")
            End Get
            Set(theValue As String)
                ' This is the only property here with a setter. Every other value is read-only
                ' through this class.
                Setter("Attachments", theValue)
            End Set
        End Property
#End Region

#Region "Methods"
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' This count must equal the number of names filled in below. VB sizes arrays by upper
            ' bound, so Properties(NumberOfProperties - 1) gives 13 entries, indexes 0 to 12.
            Const NumberOfProperties As Integer = 13
            Dim Properties(NumberOfProperties - 1) As String
            Dim Attribs(0) As Attribute
            ' This order sets the column order for binding. Details and NotificationInfo are not
            ' in the list.
            Properties(0) = "MessageId"
            Properties(1) = "NotificationId"
            Properties(2) = "Sessionid"
            Properties(3) = "Uniqueid"
            Properties(4) = "EmailAddress"
            Properties(5) = "MessageSubject"
            Properties(6) = "MessageText"
            Properties(7) = "AddedBy"
            Properties(8) = "AddedOn"
            Properties(9) = "ChangedBy"
            Properties(10) = "ChangedOn"
            Properties(11) = "ConcurrencyId"
            Properties(12) = "Attachments"
            ' Attribs is declared with upper bound 0, so it holds exactly one attribute,
            ' Bindable(True).
            Attribs(0) = New BindableAttribute(True)

            ' PropertyDescriptorCollection.Sort with a name array puts the listed properties first
            ' in array order, followed by any others in alphabetical order.
            Return Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.NotificationServiceInfo.INotificationserviceNotificationSentMessage)), Attribs).Sort(Properties)

        End Function
#End Region


    End Class
End Namespace
