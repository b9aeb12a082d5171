' Represents one row of the email-notification table as a business object. Each property reads or
' writes a named field through the inherited Getter and Setter, so the values live in base-class
' storage rather than in fields declared here; that storage can start from a DataRow, a schema or
' serialized data. The field names match the ones the companion collection defines in
' InitializeSchema, which maps them to database columns. PropertyDescriptors returns the bindable
' properties in that same field order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Interfaces
Imports Enumerations = CALNENIX.Enumerations

Namespace FundRaisingInfo
    <Serializable(),
     System.ComponentModel.Description("Fund Raising Event Registrant Email Notification")> _
    Public Class FundRaisingEventRegistrantEmailNotification

        Inherits Core.BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification

#Region " Constructor & Initialize "

        ''' <summary>
        ''' Names the collection type this item belongs to, the class whose InitializeSchema defines
        ''' the fields that Getter and Setter use below.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(FundRaisingEventRegistrantEmailNotifications)
            End Get
        End Property

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' The DataRow goes straight to the base class, which supplies the values read by every
        ''' Getter call below.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor that goes with the Serializable attribute; it
        ''' only forwards the serialized state to the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        '  FundRaisingEventRegistrantEmailNotificationId
        Public Overridable Property FundRaisingEventRegistrantEmailNotificationId() As Long Implements IFundRaisingEventRegistrantEmailNotification.FundRaisingEventRegistrantEmailNotificationId
            Get
                ' The key is the schema's property name, not the column name, which is
                ' FND_EVENT_REGISTRANT_EMAIL_NOTIFICATION_ID.
                Return CType(Getter("FundRaisingEventRegistrantEmailNotificationId"), Long)
            End Get
            Set(ByVal Value As Long)
                ' The key can be set in code even though the collection schema marks it as
                ' auto-numbered and generated upfront.
                Setter("FundRaisingEventRegistrantEmailNotificationId", Value)
            End Set
        End Property

        '  FundRaisingEventRegistrantId
        Public Overridable Property FundRaisingEventRegistrantId() As Long Implements IFundRaisingEventRegistrantEmailNotification.FundRaisingEventRegistrantId
            Get
                Return CType(Getter("FundRaisingEventRegistrantId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventRegistrantId", Value)
            End Set
        End Property

        '  FundRaisingEventDetailId
        Public Overridable Property FundRaisingEventDetailId() As Long Implements IFundRaisingEventRegistrantEmailNotification.FundRaisingEventDetailId
            Get
                Return CType(Getter("FundRaisingEventDetailId"), Long)
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        '  EmailAddress
        Public Overridable Property EmailAddress() As String Implements IFundRaisingEventRegistrantEmailNotification.EmailAddress
            Get
                ' The collection schema requires this value, caps it at 100 characters and gives
                ' it a validation pattern.
                Return CType(Getter("EmailAddress"), String)
            End Get
            Set(ByVal Value As String)
                Setter("EmailAddress", Value)
            End Set
        End Property

        '  Donated
        Public Overridable Property Donated() As Boolean Implements IFundRaisingEventRegistrantEmailNotification.Donated
            Get
                ' In the schema, both Donated and Joined use the YES_NO type reference and have no
                ' default; the stored value is cast straight to Boolean.
                Return CType(Getter("Donated"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("Donated", Value)
            End Set
        End Property


        '  Joined
        Public Overridable Property Joined() As Boolean Implements IFundRaisingEventRegistrantEmailNotification.Joined
            Get
                Return CType(Getter("Joined"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("Joined", Value)
            End Set
        End Property


        '  Added By
        Public Overridable ReadOnly Property AddedBy() As String Implements IFundRaisingEventRegistrantEmailNotification.AddedBy
            Get
                ' AddedBy through ConcurrencyId have no setters, so callers can only read them;
                ' the schema gives AddedOn today's date and ConcurrencyId 0 as defaults.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        '  Added On
        Public Overridable ReadOnly Property AddedOn() As Date Implements IFundRaisingEventRegistrantEmailNotification.AddedOn
            Get
                ' The stored value is cast to DateTime, which is the same type as the declared
                ' Date.
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        '  Changed By
        Public Overridable ReadOnly Property ChangedBy() As String Implements IFundRaisingEventRegistrantEmailNotification.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        '  Changed On
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IFundRaisingEventRegistrantEmailNotification.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        '  Concurrency
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFundRaisingEventRegistrantEmailNotification.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        ''' <summary>
        ''' Asks for the properties carrying BindableAttribute(True) on the API type that
        ''' ApplicationFacade maps to the interface. It then sorts them into nameList order, which
        ''' matches the schema's field order.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            ' nameList(10) declares eleven slots, indices 0 to 10, one for each property.
            Dim nameList(10) As String
            nameList(0) = "FundRaisingEventRegistrantEmailNotificationId"
            nameList(1) = "FundRaisingEventRegistrantId"
            nameList(2) = "FundRaisingEventDetailId"
            nameList(3) = "EmailAddress"
            nameList(4) = "Donated"
            nameList(5) = "Joined"
            nameList(6) = "AddedBy"
            nameList(7) = "AddedOn"
            nameList(8) = "ChangedBy"
            nameList(9) = "ChangedOn"
            nameList(10) = "ConcurrencyId"

            Dim Attributes(0) As System.Attribute
            ' This one-element array is passed as the attribute filter to GetProperties below.
            Attributes(0) = New System.ComponentModel.BindableAttribute(True)

            Dim pdc As System.ComponentModel.PropertyDescriptorCollection
            ' The type described here is whatever ApplicationFacade maps the interface to, which
            ' need not be this class.
            pdc = CALNENIX.API.Core.ApplicationFacade.TypeCache.GetProperties(CALNENIX.API.Core.ApplicationFacade.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantEmailNotification)), Attributes)

            ' Sort with a name array puts the named properties first in that order; any others
            ' follow in sorted order.
            Return pdc.Sort(nameList)
        End Function

    End Class

End Namespace
