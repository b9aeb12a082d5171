' Declares a volunteer event: a Long id, organization keys, coded department, status, category,
' source, country and state, dates, place, purpose, committee, contact and product links. Nested
' jobs are reached through the read-only VolEventJobs collection. Removal goes through
' DeleteEvent, which returns a Boolean.
Namespace API.VolunteerInfo
  ''' <summary>
  ''' The members that the VolunteerEvent classes implement.
  ''' </summary>
  Public Interface IVolunteerEvent
    Inherits CALNENIX.API.Core.IBusinessObject
    Property VolunteerEventId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' Each coded field here is declared both as an ICode and as a String property, and nothing in
    ''' the interface links the pair.
    ''' </summary>
    Property DepartmentCode() As CALNENIX.API.Core.ICode
    Property DepartmentCodeString() As String
    Property EventDescription() As String
    Property EventStartDate() As Date
    Property EventEndDate() As Date
    Property EventStatusCode() As CALNENIX.API.Core.ICode
    Property EventStatusCodeString() As String
    Property EventCategoryCode() As CALNENIX.API.Core.ICode
    Property EventCategoryCodeString() As String
    ''' <summary>
    ''' Customers are referenced by a String master id plus an Integer sub id. PrimaryContactInfo
    ''' and EventCommitteeInfo expose the same two as read-only ICustomer objects.
    ''' </summary>
    Property PrimaryContactMasterCustomer() As String
    Property PrimaryContactSubCustomer() As Integer
    Property EventLocation() As String
    Property EventLocationAddr() As String
    Property EventCity() As String
    Property EventPurpose() As String
    Property VolunteerQuantity() As Long
    Property EventCreationSourceCode() As CALNENIX.API.Core.ICode
    Property EventCreationSourceCodeString() As String
    Property EventCommitteeMasterCustomer() As String
    Property EventCommitteeSubCustomer() As Integer
    ''' <summary>
    ''' The product is held both as a Long id and as ParentProduct and ProductCode strings, with
    ''' EventProductInfo as its read-only IProduct.
    ''' </summary>
    Property EventProductId() As Long
    Property EventParentProduct() As String
    Property EventProductCode() As String
    Property PublishToWebFlag() As Boolean
    Property IncludeInCalendarFlag() As Boolean
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property PrimaryContactInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property EventCommitteeInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' The job collection is read-only, so jobs are added or removed through IVolunteerEventJobs,
    ''' not by replacing the property.
    ''' </summary>
    ReadOnly Property VolEventJobs() As CALNENIX.API.VolunteerInfo.IVolunteerEventJobs
    Property EventCode() As String
    Property EventSubcode() As String
    ReadOnly Property EventProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property EventCountryCode() As CALNENIX.API.Core.ICode
    Property EventCountryCodeString() As String
    Property EventStateCode() As CALNENIX.API.Core.ICode
    Property EventStateCodeString() As String
    Property AbstractCallCode() As String
    ''' <summary>
    ''' This returns a Boolean rather than throwing on failure, as far as its signature shows, so
    ''' callers must check the result.
    ''' </summary>
    Function DeleteEvent() As Boolean
  End Interface
End Namespace
