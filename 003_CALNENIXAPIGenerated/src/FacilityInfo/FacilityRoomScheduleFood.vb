' Represents one food-service entry on a meeting-room schedule as a business object. Most of its
' properties pass their own name as a key to the inherited Getter and Setter and convert the
' result with CLng, CDate, CStr, CInt, CDec, CBool or CType. FoodServiceProduct, IsDeleteAllowed
' and IsDeletedFromOrder instead keep their values in Friend fields on the instance, bypassing
' Getter and Setter. ContainerType pairs the item with the FacilityRoomScheduleFoods collection,
' and the shared PropertyDescriptors returns bindable properties in a fixed display order.
Option Strict On
Option Explicit On
Option Infer Off

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FacilityInfo
Imports CALNENIX.API.CodeTables
Imports CALNENIX.Enumerations
Imports [Global]

Namespace FacilityInfo
''' <summary>
''' Facility Room Schedule Food
''' </summary>
<Serializable(), _
 Description("Facility Room Schedule Food")> Public Class FacilityRoomScheduleFood
    Inherits CALNENIX.API.Core.BusinessObject
    Implements IFacilityRoomScheduleFood

    ''' <summary>
    ''' _FoodServiceProduct starts as an empty string rather than Nothing, so reading
    ''' FoodServiceProduct on a fresh object never yields Nothing unless a caller assigns it.
    ''' </summary>
    Friend _FoodServiceProduct As String = String.Empty
    ''' <summary>
    ''' IsDeleteAllowed exposes this field without a setter, so only code in the same assembly,
    ''' through Friend access, can move it off its default of False.
    ''' </summary>
    Friend _IsDeleteAllowed As Boolean
    Friend _IsDeletedFromOrder As Boolean

#Region "    '   Boilerplate code"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object starts without a backing DataRow; the overload
    ''' below is the one that supplies a row.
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

    ' DESerialization Constructor
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Tells the base class which collection type holds this item.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
        Get
            Return GetType(FacilityRoomScheduleFoods)
        End Get
    End Property

#End Region

#Region "    '   Business Methods"

    ''' <summary>
    ''' The string key given to Getter and Setter equals the property name, and PropertyDescriptors
    ''' sorts on the same strings, so renaming one without the other breaks the display order. If
    ''' Getter returns Nothing, CLng yields 0.
    ''' </summary>
    Public Overridable Property FacilityRoomScheduleFoodId() As Long Implements IFacilityRoomScheduleFood.FacilityRoomScheduleFoodId
        Get
            Return CLng(Getter("FacilityRoomScheduleFoodId"))
        End Get
        Set(ByVal Value As Long)
            Setter("FacilityRoomScheduleFoodId", Value)
        End Set
    End Property

    Public Overridable Property MeetingRoomScheduleMasterId() As Long Implements IFacilityRoomScheduleFood.MeetingRoomScheduleMasterId
        Get
            Return CLng(Getter("MeetingRoomScheduleMasterId"))
        End Get
        Set(ByVal Value As Long)
            Setter("MeetingRoomScheduleMasterId", Value)
        End Set
    End Property

    ''' <summary>
    ''' If Getter returns Nothing, CDate yields Date.MinValue (midnight, 1 January of year 1)
    ''' instead of failing, so an unset date reads as that value.
    ''' </summary>
    Public Overridable Property StartDate() As Date Implements IFacilityRoomScheduleFood.StartDate
        Get
            Return CDate(Getter("StartDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("StartDate", Value)
        End Set
    End Property

    Public Overridable Property EndDate() As Date Implements IFacilityRoomScheduleFood.EndDate
        Get
            Return CDate(Getter("EndDate"))
        End Get
        Set(ByVal Value As Date)
            Setter("EndDate", Value)
        End Set
    End Property

    Public Overridable Property VendorMasterCustomer() As String Implements IFacilityRoomScheduleFood.VendorMasterCustomer
        Get
            Return CStr(Getter("VendorMasterCustomer"))
        End Get
        Set(ByVal Value As String)
            Setter("VendorMasterCustomer", Value)
        End Set
    End Property

    Public Overridable Property VendorSubCustomer() As Integer Implements IFacilityRoomScheduleFood.VendorSubCustomer
        Get
            Return CInt(Getter("VendorSubCustomer"))
        End Get
        Set(ByVal Value As Integer)
            Setter("VendorSubCustomer", Value)
        End Set
    End Property

    Public Overridable Property ServiceForNumber() As Decimal Implements IFacilityRoomScheduleFood.ServiceForNumber
        Get
            Return CDec(Getter("ServiceForNumber"))
        End Get
        Set(ByVal Value As Decimal)
            Setter("ServiceForNumber", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements IFacilityRoomScheduleFood.Comments
        Get
            Return CStr(Getter("Comments"))
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The four audit values and ConcurrencyId have getters only; this class offers no way to
    ''' assign them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements IFacilityRoomScheduleFood.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements IFacilityRoomScheduleFood.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements IFacilityRoomScheduleFood.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements IFacilityRoomScheduleFood.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IFacilityRoomScheduleFood.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable Property OrderNumber() As String Implements IFacilityRoomScheduleFood.OrderNumber
        Get
            Return CStr(Getter("OrderNumber"))
        End Get
        Set(ByVal Value As String)
            Setter("OrderNumber", Value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber() As Integer Implements IFacilityRoomScheduleFood.OrderLineNumber
        Get
            Return CInt(Getter("OrderLineNumber"))
        End Get
        Set(ByVal Value As Integer)
            Setter("OrderLineNumber", Value)
        End Set
    End Property

    Public Overridable Property LinkedToOrder() As Boolean Implements IFacilityRoomScheduleFood.LinkedToOrder
        Get
            Return CBool(Getter("LinkedToOrder"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("LinkedToOrder", Value)
        End Set
    End Property

    ''' <summary>
    ''' The value under this key is cast with CType, so an object that does not implement
    ''' IOrderDetail raises InvalidCastException rather than returning Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property FoodServiceDetail() As CALNENIX.API.OrderInfo.IOrderDetail Implements IFacilityRoomScheduleFood.FoodServiceDetail
        Get
            Return CType(Getter("FoodServiceDetail"), CALNENIX.API.OrderInfo.IOrderDetail)
        End Get
    End Property

    ''' <summary>
    ''' Held in a field rather than through Setter, and absent from the sort list in
    ''' PropertyDescriptors.
    ''' </summary>
    Public Overridable Property FoodServiceProduct() As String Implements IFacilityRoomScheduleFood.FoodServiceProduct
        Get
            Return _FoodServiceProduct
        End Get
        Set(ByVal Value As String)
            _FoodServiceProduct = Value
        End Set
    End Property

    Public Overridable ReadOnly Property VendorCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IFacilityRoomScheduleFood.VendorCustomerInfo
        Get
            Return CType(Getter("VendorCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property IsDeleteAllowed As Boolean Implements IFacilityRoomScheduleFood.IsDeleteAllowed
        Get
            Return _IsDeleteAllowed
        End Get
    End Property

    ''' <summary>
    ''' Read and written directly on the field, with no Setter call, unlike the data-backed
    ''' properties above.
    ''' </summary>
    Public Overridable Property IsDeletedFromOrder As Boolean Implements IFacilityRoomScheduleFood.IsDeletedFromOrder
        Get
            Return _IsDeletedFromOrder
        End Get
        Set(ByVal Value As Boolean)
            _IsDeletedFromOrder = Value
        End Set
    End Property

    ''' <summary>
    ''' Always throws NotImplementedException in this class. Because it is Overridable, a calling
    ''' path only succeeds when the instance is a derived type that overrides it.
    ''' </summary>
    Public Overridable Function CreateFoodServicesOrderDetail(ByVal FoodServiceProductId As Long) As Boolean Implements CALNENIX.API.FacilityInfo.IFacilityRoomScheduleFood.CreateFoodServicesOrderDetail
        Throw New NotImplementedException(" CreateFoodServicesOrderDetail is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region "    '   PropertyDescriptors"

    ''' <summary>
    ''' Asks App.TypeCache for the properties of the API type mapped to IFacilityRoomScheduleFood,
    ''' keeping only those marked Bindable(True), then orders them.
    ''' PropertyDescriptorCollection.Sort places the named descriptors first in array order and any
    ''' others after them alphabetically.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim attrs(0) As Attribute

        attrs(0) = New BindableAttribute(True)
        Dim descriptors As PropertyDescriptorCollection
        descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFacilityRoomScheduleFood)), attrs)

        ' Dim sortOrder(15) gives 16 slots, indexes 0 to 15, so adding a name also means raising
        ' this upper bound.
        Dim sortOrder(15) As String
        sortOrder(0) = "FacilityRoomScheduleFoodId"
        sortOrder(1) = "MeetingRoomScheduleMasterId"
        sortOrder(2) = "StartDate"
        sortOrder(3) = "EndDate"
        sortOrder(4) = "VendorMasterCustomer"
        sortOrder(5) = "VendorSubCustomer"
        sortOrder(6) = "ServiceForNumber"
        sortOrder(7) = "Comments"
        sortOrder(8) = "AddedBy"
        sortOrder(9) = "AddedOn"
        sortOrder(10) = "ChangedBy"
        sortOrder(11) = "ChangedOn"
        sortOrder(12) = "ConcurrencyId"
        sortOrder(13) = "OrderNumber"
        sortOrder(14) = "OrderLineNumber"
        sortOrder(15) = "LinkedToOrder"

        Return descriptors.Sort(sortOrder)
    End Function

#End Region

End Class
End Namespace
