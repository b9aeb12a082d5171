Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingRoomScheduleMaster classes implement.
  ''' </summary>
  Public Interface IMeetingRoomScheduleMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FacilityMasterCustomer() As String
    Property FacilitySubCustomer() As Integer
    Property StartDate() As DateTime
    Property EndDate() As DateTime
    Property ProductId() As Long
    Property SetupTime() As Integer
    Property BreakdownTime() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ContactPhone() As String
    Property Comments() As String
    Property RequirementsText() As String
    Property PrimaryContact() As String
    Property Description() As String
    Property ExpectedAttendance() As Decimal
    Property MeetingScheduleParameterId() As Long
    Property ReservationId() As Long
    Property MultiDayEventFlag() As Boolean
    Property ContactEmail() As String
    ReadOnly Property IsRoomAssignmentValid() As Boolean
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property ScheduleSourceCode() As String
    ReadOnly Property FacilityLabelName() As String
    ReadOnly Property ConfigurationCodeDescription() As String
    ReadOnly Property RoomLength() As Decimal
    ReadOnly Property RoomWidth() As Decimal
    ReadOnly Property RoomCapacity() As Long
    ReadOnly Property RoomCost() As Decimal
    ReadOnly Property FacilityInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CapacityInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacity
    ReadOnly Property CostInfo() As CALNENIX.API.MeetingInfo.IMeetingRoomCost
    Property AllScheduleDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    ReadOnly Property ProductShortName() As String
    ReadOnly Property RoomName() As String
    ReadOnly Property CapacityList() As CALNENIX.API.MeetingInfo.IMeetingRoomCapacities
    ReadOnly Property FacilityScheduleDetails() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetails
    Property HashCode() As Integer
    ReadOnly Property Room() As CALNENIX.API.MeetingInfo.IMeetingFacilityRoom
    Property FacilityRoomID() As CALNENIX.API.Core.ICode
    Property ConfigurationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MeetingProduct() As CALNENIX.API.MeetingInfo.IMeetingProduct
    Property MeetingRoomScheduleMasterId() As Long
    Property EffectiveStartDate() As DateTime
    Property EffectiveEndDate() As DateTime
    ReadOnly Property FoodServices() As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleFoods
    ReadOnly Property Options() As CALNENIX.API.FacilityInfo.IFacilityRoomScheduleOptions
    ReadOnly Property OrderDetailReservation() As CALNENIX.API.OrderInfo.IOrderDetail
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property ReservationStatusCode() As CALNENIX.API.Core.ICode
    Property PlaceOnHold() As Boolean
    ReadOnly Property IsOptionProductAvailable() As Boolean
    ReadOnly Property IsFoodServiceProductAvailable() As Boolean
    ReadOnly Property PaidFoodServicesList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property PaidOptionsList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property ReservationDescription() As String
    Property PrimaryContactCustomerID() As String
    Property PrimaryContactSubCustomer() As Integer
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ShipMasterCustomerId() As String
    Property ShipSubCustomerId() As Integer
    Property InternalReservationFlag() As Boolean
    ReadOnly Property BillCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ShipCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ContactCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property MeetingRoomScheduleSearchView() As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleSearchView
    Property LinkToOrder() As String
    ReadOnly Property OrderMasters() As CALNENIX.API.OrderInfo.IOrderMasters
    ReadOnly Property OptionOrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property ReservationOrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property ReservationOtherFees() As Decimal
    ReadOnly Property ReservationTaxAmount() As Decimal
    ReadOnly Property ReservationCouponAmount() As Decimal
    ReadOnly Property ReservationDiscountAmount() As Decimal
    ReadOnly Property ReservationCancellationAmount() As Decimal
    ReadOnly Property ReservationTotalAmount() As Decimal
    ReadOnly Property ReservationPaidAmount() As Decimal
    ReadOnly Property ReservationBalanceAmount() As Decimal
    Property IsPricingOnly() As Boolean
    ReadOnly Property ReservationConsolidatedTotalAmount() As Decimal
    ReadOnly Property ReservationOtherFeesUnitPrice() As Decimal
    ReadOnly Property ReservationUnitPrice() As Decimal
    Function AddScheduleDetail(ByVal ProductId As Long) As CALNENIX.API.MeetingInfo.IMeetingRoomScheduleDetail
    Overloads Function RemoveScheduleDetail(ByVal HashCode As Integer) As String
    Overloads Function RemoveScheduleDetail(ByVal FacilityRoomId As String, ByVal StartDate As Date) As String
    Function CreateReservationOrder(ByVal ForReviewOnly As Boolean) As Boolean
    Function IsRevenueRecognized(ByVal NewStartDate As Date, ByVal NewEndDate As Date) As Boolean
    Function LinkReservationToExistingOrder(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean
    Function CreateOptionsOrderDetail(ByVal SubProductId As Long) As Integer
    Function GetRoomReservationDescription() As String
    Property FacilityRoomIDString() As String
  End Interface
End Namespace
