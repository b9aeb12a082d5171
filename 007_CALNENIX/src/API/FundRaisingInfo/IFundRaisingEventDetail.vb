' Declares the writable contract for one event detail. It carries a FundRaisingEventMasterId and
' reaches its IFundRaisingEventMaster through EventMaster. Its writable fields cover scheduling,
' location, registration, tax, bidding, capacity and flags. Many read-only navigations lead to
' child collections such as committees, budgets, registrants, forecasts, tasks, invitations,
' prizes and products. Some child types point back here; for example,
' IFundRaisingEventCommittee.EventDetails returns this type. A handful of operations are declared
' with no behavior visible in the contract.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventDetail classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventDetailId() As Long
    ''' <summary>
    ''' EventMaster has no setter, so this writable id is the only parent reference a caller can
    ''' change here. The master in turn reaches details through Details and FundRaisingWalkDetail.
    ''' </summary>
    Property FundRaisingEventMasterId() As Long
    Property EventName() As String
    ''' <summary>
    ''' Seven coded values are declared both as an ICode and as a writable String-suffixed String:
    ''' event type, status, season, appeal, country, fiscal year and type subcode.
    ''' </summary>
    Property EventTypeCode() As CALNENIX.API.Core.ICode
    Property EventTypeCodeString() As String
    Property EventStatusCode() As CALNENIX.API.Core.ICode
    Property EventStatusCodeString() As String
    ''' <summary>
    ''' DateTime is the same .NET type as Date in the sibling interfaces, so dates move between them
    ''' without conversion.
    ''' </summary>
    Property EventStatusDate() As DateTime
    Property SortOrder() As Integer
    Property EventDescription() As String
    Property AlternateDescription() As String
    Property LocationMasterCustomerId() As String
    ''' <summary>
    ''' The location customer is keyed by a String master id plus an Integer sub id, and
    ''' LocationCustomer returns the resolved ICustomer without a setter. The chair fields further
    ''' down use the same String/Integer pairing.
    ''' </summary>
    Property LocationSubCustomerId() As Integer
    Property StartDate() As DateTime
    Property EndDate() As DateTime
    Property EventSeasonCode() As CALNENIX.API.Core.ICode
    Property EventSeasonCodeString() As String
    Property ProjectNumber() As String
    ''' <summary>
    ''' RegistrantCapacity is Integer here but Long in IFundRaisingEventDetailView. CapacityTotal
    ''' and CapacityOther are Long here but Decimal there. Moving these values from the view into
    ''' this object narrows them and needs explicit conversion under Option Strict On.
    ''' </summary>
    Property RegistrantCapacity() As Integer
    Property AppealCode() As CALNENIX.API.Core.ICode
    Property AppealCodeString() As String
    Property RequiresRegistrationFlag() As Boolean
    Property RegistrationCutoffDate() As DateTime
    Property CheckInDate() As DateTime
    Property City() As String
    Property Venue() As String
    Property State() As String
    Property Distance() As Decimal
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventCommittees() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommittees
    ReadOnly Property EventBudgets() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgets
    ReadOnly Property AuctionItemDefaults() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemDefaults
    ReadOnly Property DefaultAuctionItemDefault() As CALNENIX.API.FundRaisingInfo.IFundRaisingDefaultAuctionItemDefaultView
    ReadOnly Property ProductMaps() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMaps
    ReadOnly Property LocationCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property GtdBidPercent() As Decimal
    Property MinBidPercent() As Decimal
    Property BidLines() As Integer
    ''' <summary>
    ''' Both tax category codes are plain Strings, while Tax1CategoryCodeList and
    ''' Tax2CategoryCodeList below are read-only ICodeList properties.
    ''' </summary>
    Property TaxCategory1Code() As String
    Property TaxCategory2Code() As String
    ReadOnly Property EventRelatedCustomers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomers
    ''' <summary>
    ''' StartTime and CheckInTime are Strings kept separate from the DateTime StartDate and
    ''' CheckInDate, so the interface sets no time format.
    ''' </summary>
    Property StartTime() As String
    Property CheckInTime() As String
    Property AuctionTypes() As String
    Property TBDFlag() As Boolean
    Property VolunteersEventFlag() As Boolean
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    ReadOnly Property RelatedCustomerView() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRelatedCustomerViewList
    Property PostalCode() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property Tax1CategoryCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property Tax2CategoryCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property CityInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    Property FiscalYearCode() As CALNENIX.API.Core.ICode
    Property FiscalYearCodeString() As String
    ReadOnly Property NumofRegistrants() As Long
    ''' <summary>
    ''' EventRegistrants and EventTeamCaptains return the same IFundRaisingEventRegistrants type, so
    ''' the type alone does not say which rows each holds.
    ''' </summary>
    ReadOnly Property EventRegistrants() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ReadOnly Property EventProgressReports() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReports
    ReadOnly Property EventCodeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property EventMaster() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    ReadOnly Property FundEventTeamLinks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks
    ''' <summary>
    ''' EventForecasts and EventCompanyForecasts share IFundRaisingEventForecasts.
    ''' FundRaisingEventCompanyForecastList instead returns the
    ''' IFundRaisingEventCompanyForecastViewList view form.
    ''' </summary>
    ReadOnly Property EventForecasts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    ReadOnly Property EventTeamCaptains() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
    ReadOnly Property Tasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasks
    ReadOnly Property Procurements() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurements
    ReadOnly Property DistancMeasure() As String
    ReadOnly Property AssoicatedMapCategoryCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property EventCompanyForecasts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventForecasts
    ReadOnly Property FundRaisingEventCompanyForecastList() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastViewList
    ReadOnly Property IndividualForecastId() As Long
    ReadOnly Property FundEventPrizeDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizes
    ReadOnly Property EventInviteListDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteListDetails
    ''' <summary>
    ''' InvitedWalkers, RSVPWalkers and Attendees share IFundRaisingEventInvitations. Each element
    ''' exposes writable InvitationFlag, RsvpFlag and AttendedFlag Booleans.
    ''' </summary>
    ReadOnly Property InvitedWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitations
    ReadOnly Property RSVPWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitations
    ReadOnly Property Attendees() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitations
    ReadOnly Property PreviousWalkId() As Long
    Property LocationName() As String
    ''' <summary>
    ''' All four product properties return IFundRaisingEventProducts, and none has a setter.
    ''' </summary>
    ReadOnly Property EventProducts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts
    ReadOnly Property TextboxTypeEventProducts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts
    ReadOnly Property CheckboxTypeEventProducts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts
    ReadOnly Property OtherEventProducts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts
    ''' <summary>
    ''' Type is a plain String, so no compile-time check limits which values reach
    ''' MakeDefaultForWalk.
    ''' </summary>
    Sub MakeDefaultForWalk(ByVal Type As String)
    Sub UpdateEventMasterForWalk()
    ''' <summary>
    ''' Returns an untyped System.Data.DataSet, whereas the AuctionTypes property above is a single
    ''' String.
    ''' </summary>
    Function GetAuctionTypesDataSet() As DataSet
    Function DeleteSubEvent(ByVal SubEventID As Int64) As Boolean
    ''' <summary>
    ''' TeamIDs is a single String despite the plural name, so several team ids must travel in one
    ''' value.
    ''' </summary>
    Function AssignTeamToEvent(ByVal TeamIDs As String) As Boolean
    Sub AddDefaultMaps()
    Property RequiredEventFlag() As Boolean
    Property ChairMasterCustomerId() As String
    Property ChairSubCustomerId() As Integer
    Property EventTypeSubcode() As CALNENIX.API.Core.ICode
    Property EventTypeSubcodeString() As String
    Property TaxableFlag() As Boolean
    Property SpecialTaxableFlag() As Boolean
    ''' <summary>
    ''' The previous master and detail ids can be set, while PreviousWalkId above is a read-only
    ''' Long.
    ''' </summary>
    Property PreviousFundRaisingEventMasterId() As Long
    Property PreviousFundRaisingEventDetailId() As Long
    Property CapacityTotal() As Long
    Property CapacityOther() As Long
    Property NationalFlag() As Boolean
    ''' <summary>
    ''' ArrayList is untyped, so elements read from it come back as Object and need casting.
    ''' </summary>
    Property NullifyCommitteeIdInTask() As ArrayList
  End Interface
End Namespace
