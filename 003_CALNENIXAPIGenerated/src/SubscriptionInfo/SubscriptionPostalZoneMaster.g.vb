Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces

Imports ISubscriptionPostalZoneDetails = CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneDetails
Imports ISubscriptionPostalZoneMaster = CALNENIX.API.SubscriptionInfo.ISubscriptionPostalZoneMaster

Namespace SubscriptionInfo

<Serializable()> _
<Description("Subscription Postal Zone Master")> _
Public Class SubscriptionPostalZoneMaster : Inherits BusinessObject : Implements ISubscriptionPostalZoneMaster

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
        MyBase.new(Schema)
    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region " Properties "
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(SubscriptionPostalZoneMasters)
        End Get
    End Property


    Public Overridable Property ShipViaCode As ICode
        Get
            Return CType(Getter("ShipViaCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("ShipViaCode", value)
        End Set
    End Property

    Public Property ShipViaCodeString As String
        Get
            Return CStr(Getter("ShipViaCode", True))
        End Get
        Set(value As String)
            ShipViaCode = ShipViaCode.List(value).ToCodeObject
        End Set
    End Property


    Public Overridable Property ShipLocationCode As ICode
        Get
            Return CType(Getter("ShipLocationCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("ShipLocationCode", value)
        End Set
    End Property

    Public Property ShipLocationCodeString As String
        Get
            Return CStr(Getter("ShipLocationCode", True))
        End Get
        Set(value As String)
            ShipLocationCode = ShipLocationCode.List(value).ToCodeObject
        End Set
    End Property


    Public Overridable ReadOnly Property AddedBy() As String
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property


    Public Overridable ReadOnly Property Details As ISubscriptionPostalZoneDetails
        Get
            Return CType(Getter("Details"), ISubscriptionPostalZoneDetails)
        End Get
    End Property


    Public Overridable Property ShipCountryCode As ICode
        Get
            Return CType(Getter("ShipCountryCode"), ICode)
        End Get
        Set(value As ICode)
            Setter("ShipCountryCode", value)
        End Set
    End Property

    Public Property ShipCountryCodeString As String
        Get
            Return CStr(Getter("ShipCountryCode", True))
        End Get
        Set(value As String)
            ShipCountryCode = ShipCountryCode.List(value).ToCodeObject
        End Set
    End Property

#End Region

#Region " Public Shared Methods "
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim ordered_names(7) As String
        Dim attributes(0) As Attribute
        
        ordered_names(0) = "ShipViaCode"
        ordered_names(1) = "ShipLocationCode"
        ordered_names(2) = "AddedBy"
        ordered_names(3) = "AddedOn"
        ordered_names(4) = "ChangedBy"
        ordered_names(5) = "ChangedOn"
        ordered_names(6) = "ConcurrencyId"
        ordered_names(7) = "ShipCountryCode"
        
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        
        Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ISubscriptionPostalZoneMaster)), attributes)
        Return pdc.Sort(ordered_names)
    End Function

#End Region

End Class
End Namespace
