' Exposes one read-only customer subscription record as a business object; each field property
' reads a named field through the inherited Getter and converts it with an explicit cast, because
' Option Strict On forbids implicit narrowing. Every constructor hands its arguments straight to
' the base class: empty, bound to a collection with or without a data row, built from a schema, or
' restored from serialization data. ContainerType links each record to its list type. The shared
' PropertyDescriptors method publishes the data-binding properties in a fixed order.
Option Strict On

Imports System.Runtime.Serialization
Imports System.ComponentModel


Namespace CustomerInfo
<Serializable()> _
 <Description("Customer Subscription Info View")>
Public Class CustomerSubscriptionInfoView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView

#Region "Constructors"
    Sub New()
    End Sub
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        ' Nothing is passed as the row, so the object joins the collection without an initial data
        ' row.
        MyBase.New(Container, Nothing)
    End Sub
    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' This is the deserialization constructor that the Serializable attribute needs; the base
    ''' class rebuilds its state from info.
    ''' </summary>
    Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Data Container Type"
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Names the list type that holds records of this view.
            Return GetType(CustomerSubscriptionInfoViewList)
        End Get
    End Property
#End Region

#Region "Single Object Properties"
    ''' <summary>
    ''' Order Number
    ''' </summary>
    Public Overridable ReadOnly Property OrderNumber() As String
        Get
            ' If Getter returns a value that the cast cannot convert, reading the property throws
            ' InvalidCastException; the same holds for every cast below.
            OrderNumber = CStr(Getter("OrderNumber"))
        End Get
    End Property
    ''' <summary>
    ''' The line number is returned as Decimal, not Integer, so it is converted with CDec.
    ''' </summary>
    Public Overridable ReadOnly Property OrderLineNumber() As Decimal
        Get
            Return CDec(Getter("OrderLineNumber"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProductId() As Long
        Get
            ProductId = CLng(Getter("ProductId"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId() As String
        Get
            OrganizationId = CStr(Getter("OrganizationId"))
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String
        Get
            OrganizationUnitId = CStr(Getter("OrganizationUnitId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ShipMasterCustomerId() As String
        Get
            ShipMasterCustomerId = CStr(Getter("ShipMasterCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer
        Get
            ShipSubCustomerId = CInt(Getter("ShipSubCustomerId"))
        End Get
    End Property

    Public Overridable ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode
        Get
            ' The String companion below reads the same field but passes True as a second argument
            ' to Getter and converts the result with CStr.
            FulfillStatusCode = CType(Getter("FulfillStatusCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property FulfillStatusCodeString() As String
        Get
            Return CStr(Getter("FulfillStatusCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
        Get
            ' Follows the same pattern as FulfillStatusCode: a typed code here, with a String form
            ' read below.
            LineStatusCode = CType(Getter("LineStatusCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property LineStatusCodeString() As String
        Get
            Return CStr(Getter("LineStatusCode", True))
        End Get
    End Property

    Public Overridable ReadOnly Property CycleBeginDate() As Date
        Get
            ' CDate accepts a Date or a parsable date string; other values throw.
            CycleBeginDate = CDate(Getter("CycleBeginDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property CycleEndDate() As Date
        Get
            CycleEndDate = CDate(Getter("CycleEndDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property Subsystem() As String
        Get
            Subsystem = CStr(Getter("Subsystem"))
        End Get
    End Property

    Public Overridable ReadOnly Property ShortName() As String
        Get
            ShortName = CStr(Getter("ShortName"))
        End Get
    End Property

    Public Overridable ReadOnly Property DigitalEditionFlag() As Boolean
        Get
            ' CBool turns numbers into flags, so 1 gives True and 0 gives False, and it also
            ' accepts the strings "True" and "False".
            DigitalEditionFlag = CBool(Getter("DigitalEditionFlag"))
        End Get
    End Property

    Public Overridable ReadOnly Property PrintEditionFlag() As Boolean
        Get
            PrintEditionFlag = CBool(Getter("PrintEditionFlag"))
        End Get
    End Property

    Public Overridable ReadOnly Property OptedOutDate() As Date
        Get
            OptedOutDate = CDate(Getter("OptedOutDate"))
        End Get
    End Property

    Public Overridable ReadOnly Property DigitalDeliveryEmail() As String
        Get
            DigitalDeliveryEmail = CStr(Getter("DigitalDeliveryEmail"))
        End Get
    End Property

    Public Overridable ReadOnly Property SubProductId() As Long
        Get
            SubProductId = CLng(Getter("SubProductId"))
        End Get
    End Property

    Public Overridable ReadOnly Property ProformaExistsFlag() As Boolean
        Get
            Return CBool(Getter("ProformaExistsFlag"))
        End Get
    End Property

    Public Overridable ReadOnly Property AlternateProductExistsFlag() As Boolean
        Get
            Return CBool(Getter("AlternateProductExistsFlag"))
        End Get
    End Property
    ''' <summary>
    ''' Overloads lets this shared method sit beside a base member of the same name; it is called on
    ''' the type, not on an instance.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim args() As System.Attribute
        ' These names set the order of the returned collection through Sort. The two ...CodeString
        ' properties are left out, so binding shows only the typed code properties.
        Dim properties As String() = New String() { _
            "OrderNumber", _
            "OrderLineNumber", _
            "ProductId", _
            "OrganizationId", _
            "OrganizationUnitId", _
            "ShipMasterCustomerId", _
            "ShipSubCustomerId", _
            "FulfillStatusCode", _
            "LineStatusCode", _
            "CycleBeginDate", _
            "CycleEndDate", _
            "Subsystem", _
            "ShortName", _
            "DigitalEditionFlag", _
            "PrintEditionFlag", _
            "OptedOutDate", _
            "DigitalDeliveryEmail", _
            "SubProductId", _
            "ProformaExistsFlag", _
            "AlternateProductExistsFlag"}

        ' Builds a one-element attribute array that holds BindableAttribute(True), which is passed
        ' to GetProperties along with the type.
        ReDim args(0)
        args(0) = New System.ComponentModel.BindableAttribute(True)
        ' The type comes from GetAPITypeForInterface for the interface, not from GetType of this
        ' class, so the descriptors describe whatever type is mapped to
        ' ICustomerSubscriptionInfoView.
        PropertyDescriptors = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerSubscriptionInfoView)), args).Sort(properties)
    End Function

#End Region

End Class
End Namespace
