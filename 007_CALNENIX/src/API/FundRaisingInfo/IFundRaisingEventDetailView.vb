' Declares a read-only projection of an event detail in which every member is a getter. It repeats
' many fields that IFundRaisingEventDetail makes writable, such as scheduling, location,
' registration, tax, capacity, flags and audit fields. It adds three navigations: company
' forecasts, team links and walkers.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventDetailView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventDetailView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FundRaisingEventMasterId() As Long
    ReadOnly Property FundRaisingEventDetailId() As Long
    ReadOnly Property EventTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventTypeCodeString() As String
    ReadOnly Property EventTypeSubcode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventTypeSubcodeString() As String
    ReadOnly Property EventName() As String
    ReadOnly Property EventStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventStatusCodeString() As String
    ''' <summary>
    ''' Date here and DateTime on IFundRaisingEventDetail are the same type.
    ''' </summary>
    ReadOnly Property EventStatusDate() As Date
    ReadOnly Property EventDescription() As String
    ReadOnly Property AlternateDescription() As String
    ReadOnly Property LocationMasterCustomerId() As String
    ReadOnly Property LocationSubCustomerId() As Integer
    ReadOnly Property LocationName() As String
    ReadOnly Property TbdStartDateFlag() As Boolean
    ReadOnly Property StartDate() As Date
    ReadOnly Property EndDate() As Date
    ReadOnly Property EventSeasonCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventSeasonCodeString() As String
    ReadOnly Property ProjectNumber() As String
    ''' <summary>
    ''' RegistrantCapacity is Long, and CapacityTotal and CapacityOther further down are Decimal.
    ''' These are wider than the Integer and Long used on IFundRaisingEventDetail, so values from
    ''' that interface widen into these without loss.
    ''' </summary>
    ReadOnly Property RegistrantCapacity() As Long
    ReadOnly Property AppealCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AppealCodeString() As String
    ReadOnly Property RequiresRegistrationFlag() As Boolean
    ReadOnly Property RegistrationCutoffDate() As Date
    ReadOnly Property CheckInDate() As Date
    ReadOnly Property Venue() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ''' <summary>
    ''' CountryCode is a plain String here, while IFundRaisingEventDetail declares CountryCode as an
    ''' ICode with a separate CountryCodeString.
    ''' </summary>
    ReadOnly Property CountryCode() As String
    ReadOnly Property Distance() As Decimal
    ReadOnly Property FiscalYearCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FiscalYearCodeString() As String
    ReadOnly Property RequiredEventFlag() As Boolean
    ReadOnly Property Comments() As String
    ReadOnly Property SortOrder() As Integer
    ReadOnly Property VolunteersEventFlag() As Boolean
    ReadOnly Property AuctionTypes() As String
    ReadOnly Property TaxableFlag() As Boolean
    ReadOnly Property SpecialTaxableFlag() As Boolean
    ReadOnly Property ChairMasterCustomerId() As String
    ReadOnly Property ChairSubCustomerId() As Integer
    ReadOnly Property PreviousFundRaisingEventMasterId() As Long
    ReadOnly Property PreviousFundRaisingEventDetailId() As Long
    ReadOnly Property CapacityTotal() As Decimal
    ReadOnly Property CapacityOther() As Decimal
    ReadOnly Property ActiveFlag() As Boolean
    ReadOnly Property NationalFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' This returns the same list type as
    ''' IFundRaisingEventDetail.FundRaisingEventCompanyForecastList. EventWalkers below uses the
    ''' IFundRaisingEventRegistrants type that IFundRaisingEventDetail uses for EventRegistrants.
    ''' </summary>
    ReadOnly Property FundRaisingEventCompanyForecasts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCompanyForecastViewList
    ReadOnly Property FundEventTeamLinks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks
    ReadOnly Property EventWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrants
  End Interface
End Namespace
