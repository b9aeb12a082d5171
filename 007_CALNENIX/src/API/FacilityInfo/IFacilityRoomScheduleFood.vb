' Defines one food service booking on a meeting room schedule master. It holds Long ids, start and
' end dates, a vendor customer, a Decimal service count, comments, an order line with a link flag,
' and the food product as a String. It also offers read-only audit fields, the food service
' detail, the vendor, delete state, and a method that creates an order detail.
Namespace API.FacilityInfo
  ''' <summary>
  ''' The members that the FacilityRoomScheduleFood classes implement.
  ''' </summary>
  Public Interface IFacilityRoomScheduleFood
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityRoomScheduleFoodId() As Long
    Property MeetingRoomScheduleMasterId() As Long
    Property StartDate() As Date
    Property EndDate() As Date
    Property VendorMasterCustomer() As String
    Property VendorSubCustomer() As Integer
    Property ServiceForNumber() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    ''' <summary>
    ''' LinkedToOrder can be set separately from OrderNumber and OrderLineNumber.
    ''' </summary>
    Property LinkedToOrder() As Boolean
    ReadOnly Property FoodServiceDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    Property FoodServiceProduct() As String
    ReadOnly Property VendorCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property IsDeleteAllowed() As Boolean
    Property IsDeletedFromOrder() As Boolean
    ''' <summary>
    ''' CreateFoodServicesOrderDetail takes a Long product id and returns a Boolean, while
    ''' FoodServiceProduct holds the product as a String.
    ''' </summary>
    Function CreateFoodServicesOrderDetail(ByVal FoodServiceProductId As Long) As Boolean
  End Interface
End Namespace
