' Exposes a read-only view of a meeting product that combines general product fields (codes,
' pricing, status, sales counts, fund and campaign) with meeting fields (dates, capacity,
' facility). Only Tracks and SessionDate have setters.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingProductView classes implement.
  ''' </summary>
  Public Interface IMeetingProductView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ProductId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ProductCode() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property LongName() As String
    ReadOnly Property MasterProductFlag() As Boolean
    ''' <summary>
    ''' The coded fields here are ICode values with no String twin, unlike IMeetingProduct.
    ''' </summary>
    ReadOnly Property ProductTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PricingMethodCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PackageDiscountPercent() As Decimal
    ReadOnly Property ProductClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ProductStatusDate() As Date
    ReadOnly Property UnitOfMeasureCode() As CALNENIX.API.Core.ICode
    ReadOnly Property QuantityPerUnit() As Decimal
    ReadOnly Property AvailableToOrdersFlag() As Boolean
    ReadOnly Property AvailableDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ReadOnly Property RenewableFlag() As Boolean
    ReadOnly Property ReturnableFlag() As Boolean
    ReadOnly Property StandingOrderBackissFlag() As Boolean
    ReadOnly Property LastSoldDate() As Date
    ReadOnly Property CumSoldQuantity() As Long
    ReadOnly Property YtdSoldQuantity() As Long
    ReadOnly Property DescriptionTextId() As Long
    ReadOnly Property Fund() As String
    ReadOnly Property Campaign() As String
    ReadOnly Property Appeal() As String
    ReadOnly Property CampaignExclusiveFlag() As Boolean
    ReadOnly Property FundExclusiveFlag() As Boolean
    ReadOnly Property AppealExclusiveFlag() As Boolean
    ReadOnly Property ProductUrl() As String
    ReadOnly Property CourseCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ExamCode() As CALNENIX.API.Core.ICode
    ReadOnly Property StartDate() As Date
    ReadOnly Property EndDate() As Date
    ''' <summary>
    ''' ToleranceBefore, ToleranceAfter, Capacity, Registrations, WaitListCapacity,
    ''' WaitListRegistrations and MaxTickets are Decimal here but Integer on IMeetingProduct, so
    ''' copying them across is a narrowing conversion that rounds any fraction; for example,
    ''' CInt(2.5) gives 2.
    ''' </summary>
    ReadOnly Property ToleranceBefore() As Decimal
    ReadOnly Property ToleranceAfter() As Decimal
    ReadOnly Property LastRegistrationDate() As Date
    ReadOnly Property LastRefundDate() As Date
    ReadOnly Property Capacity() As Decimal
    ReadOnly Property Registrations() As Decimal
    ReadOnly Property FillDate() As Date
    ReadOnly Property WaitListCapacity() As Decimal
    ReadOnly Property WaitListRegistrations() As Decimal
    ReadOnly Property MaxTickets() As Decimal
    ReadOnly Property Coordinator() As String
    ReadOnly Property Committee() As String
    ReadOnly Property MultiDayId() As String
    ReadOnly Property RepeatedEventId() As String
    ReadOnly Property AllowSessionConflictFlag() As Boolean
    ReadOnly Property EnforceMasterBlockFlag() As Boolean
    ReadOnly Property EnforceInventoryFlag() As Boolean
    ReadOnly Property SessionTrackCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FacilityMasterCustomer() As String
    ReadOnly Property FacilitySubCustomer() As Integer
    ''' <summary>
    ''' Tracks and SessionDate are the only settable members; SessionDate is a String, unlike the
    ''' Date-typed StartDate and EndDate.
    ''' </summary>
    Property Tracks() As String
    Property SessionDate() As String
    ''' <summary>
    ''' Read-only; the interface does not state what makes a view valid.
    ''' </summary>
    ReadOnly Property ValidFlag() As Boolean
  End Interface
End Namespace
