' Represents one detail row of a subscription postal zone as a business object, and every property
' reads and writes through the base class Getter and Setter by property name. Code fields come in
' pairs: an ICode property and a String twin. The twin reads the same key with an extra flag and
' writes by resolving the string through the current code object's List. Audit and concurrency
' fields have only getters, so their values come from what the base class holds. ContainerType
' ties each item to the SubscriptionPostalZoneDetails collection, and the shared
' PropertyDescriptors function gives data binding a fixed property order.
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.ComponentModel
Imports CALNENIX.API.SubscriptionInfo

Namespace SubscriptionInfo
    <Serializable(), Description("Subscription Postal Zone Detail")> _
    Public Class SubscriptionPostalZoneDetail
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail

        ''' <summary>
        ''' Builds an object with no container, and the remaining constructors likewise only forward
        ''' their arguments to BusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object belongs to Container without any data row
        ''' behind it.
        ''' </summary>
        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor, and the base class restores the stored state from info and
        ''' context.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>
        ''' Reports SubscriptionPostalZoneDetails as the collection type for this item, overriding
        ''' the base class value.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(SubscriptionPostalZoneDetails)
            End Get
        End Property

        ''' <summary>
        ''' Each property below passes its own name as the key to Getter and Setter, and the key
        ''' must match exactly, because a misspelt string is not caught by the compiler and would no
        ''' longer line up with the names sorted in PropertyDescriptors.
        ''' </summary>
        Public Overridable Property SubPostalZoneDetailId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.SubPostalZoneDetailId
            Get
                Return Getter("SubPostalZoneDetailId")
            End Get
            Set(ByVal Value As Long)
                Setter("SubPostalZoneDetailId", Value)
            End Set
        End Property

        Public Overridable Property ShipViaCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ShipViaCode
            Get
                Return Getter("ShipViaCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ShipViaCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Reads the ShipViaCode key with the extra True argument to get its string form, so this
        ''' property and ShipViaCode share one stored value rather than keeping two.
        ''' </summary>
        Public Property ShipViaCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ShipViaCodeString
            Get
                Return Getter("ShipViaCode", True)
            End Get
            Set(ByVal Value As String)
                ' Resolves the string through the List of the code object currently held, so
                ' ShipViaCode must already hold a code object, and the chosen entry is then stored
                ' through the ShipViaCode setter, replacing the old code.
                ShipViaCode = ShipViaCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ShipLocationCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ShipLocationCode
            Get
                Return Getter("ShipLocationCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ShipLocationCode", Value)
            End Set
        End Property
        Public Property ShipLocationCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ShipLocationCodeString
            Get
                Return Getter("ShipLocationCode", True)
            End Get
            Set(ByVal Value As String)
                ShipLocationCode = ShipLocationCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The low and high ends of the destination postal range are stored independently, so
        ''' setting one neither changes nor checks the other.
        ''' </summary>
        Public Overridable Property DestPostalLow() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.DestPostalLow
            Get
                Return Getter("DestPostalLow")
            End Get
            Set(ByVal Value As String)
                Setter("DestPostalLow", Value)
            End Set
        End Property

        Public Overridable Property DestPostalHigh() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.DestPostalHigh
            Get
                Return Getter("DestPostalHigh")
            End Get
            Set(ByVal Value As String)
                Setter("DestPostalHigh", Value)
            End Set
        End Property

        Public Overridable Property Cost() As Decimal Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.Cost
            Get
                Return Getter("Cost")
            End Get
            Set(ByVal Value As Decimal)
                Setter("Cost", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit properties below and ConcurrencyId have no setter, so callers can only read
        ''' values that the base class already holds.
        ''' </summary>
        Public ReadOnly Overridable Property AddedBy() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.AddedBy
            Get
                Return Getter("AddedBy")
            End Get
        End Property

        Public ReadOnly Overridable Property AddedOn() As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property

        Public ReadOnly Overridable Property ChangedBy() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property

        Public ReadOnly Overridable Property ChangedOn() As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ConcurrencyId
            Get
                Return Getter("ConcurrencyId")
            End Get
        End Property

        Public Overridable Property ShipCountryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ShipCountryCode
            Get
                Return Getter("ShipCountryCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("ShipCountryCode", Value)
            End Set
        End Property
        Public Property ShipCountryCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ShipCountryCodeString
            Get
                Return Getter("ShipCountryCode", True)
            End Get
            Set(ByVal Value As String)
                ShipCountryCode = ShipCountryCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property DestCountryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.DestCountryCode
            Get
                Return Getter("DestCountryCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("DestCountryCode", Value)
            End Set
        End Property
        Public Property DestCountryCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.DestCountryCodeString
            Get
                Return Getter("DestCountryCode", True)
            End Get
            Set(ByVal Value As String)
                DestCountryCode = DestCountryCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property ZoneId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.ZoneId
            Get
                Return Getter("ZoneId")
            End Get
            Set(ByVal Value As String)
                Setter("ZoneId", Value)
            End Set
        End Property

        Public Overridable Property StateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.StateCode
            Get
                Return Getter("StateCode")
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("StateCode", Value)
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as ShipViaCodeString: the setter uses the current StateCode object to look
        ''' up Value and stores the result through StateCode.
        ''' </summary>
        Public Property StateCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetail.StateCodeString
            Get
                Return Getter("StateCode", True)
            End Get
            Set(ByVal Value As String)
                StateCode = StateCode.List(Value).ToCodeObject
            End Set
        End Property

#Region "Property Translation Functions"
        ''' <summary>
        ''' Shared, so it is called on the type without an instance, and Shadows hides the base
        ''' class member of the same name.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Takes the properties of the concrete API type mapped to
            ' ISubscriptionPostalZoneDetail, keeps only those marked Bindable(True), then sorts
            ' them so the listed names come first in the given order and any others follow
            ' alphabetically. For example, a bindable ShipViaCodeString is not in the list, so it
            ' would appear after StateCode rather than next to ShipViaCode.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISubscriptionPostalZoneDetail)), New Attribute() {New System.ComponentModel.BindableAttribute(True)}).Sort(New String() {"SubPostalZoneDetailId", "ShipViaCode", "ShipLocationCode", "DestPostalLow", "DestPostalHigh", "Cost", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "ShipCountryCode", "DestCountryCode", "ZoneId", "StateCode"})
        End Function
#End Region

    End Class

End Namespace
