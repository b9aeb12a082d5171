' Declares one read-only row of forecast figures for a company, with writable keys for the event
' detail, the master and the customer. Each Actual amount has a For amount with the same suffix,
' and all of them can only be read. The label name, rollup and manual flags and CreditAmount can
' be set. FundRaisingEventCompany returns the customer as an ICustomer, and CompanyTransactions
' returns a walker transaction list.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCompanyForecastView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCompanyForecastView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property LabelName() As String
    ''' <summary>
    ''' FundRaisingEventForecastingId and FundRaisingEventTeamId have no setters, unlike the detail
    ''' and master ids below. Int64 and Int32 are the same types as Long and Integer, so these ids
    ''' compare directly with the ids on IFundRaisingEventForecast.
    ''' </summary>
    ReadOnly Property FundRaisingEventForecastingId() As Int64
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    ReadOnly Property FundRaisingEventTeamId() As Int64
    Property FundRaisingEventDetailId() As Int64
    Property FundRaisingEventMasterId() As Int64
    ReadOnly Property ActualRegistrantAvgAmount() As Decimal
    ''' <summary>
    ''' The registrant counts are Int64 here, but IFundRaisingEventForecast declares its counts as
    ''' Integer. Copying a count from this view into that object therefore narrows it and overflows
    ''' above 2,147,483,647.
    ''' </summary>
    ReadOnly Property ActualNumberOfRegistrants() As Int64
    ReadOnly Property ActualCorporateOtherAmount() As Decimal
    ReadOnly Property ActualMatchingGiftAmount() As Decimal
    ReadOnly Property ActualSponsorshipAmount() As Decimal
    ReadOnly Property ActualSneakerSalesAmount() As Decimal
    ReadOnly Property ActualTotalRevenueAmount() As Decimal
    ReadOnly Property ActualWalkerMoney() As Decimal
    ReadOnly Property ActualWrapAroundAmount() As Decimal
    ReadOnly Property ForRegistrantAvgAmount() As Decimal
    ReadOnly Property ForNumberOfRegistrants() As Int64
    ReadOnly Property ForCorporateOtherAmount() As Decimal
    ReadOnly Property ForMatchingGiftAmount() As Decimal
    ReadOnly Property ForSponsorshipAmount() As Decimal
    ReadOnly Property ForSneakerSalesAmount() As Decimal
    ReadOnly Property ForTotalRevenueAmount() As Decimal
    ReadOnly Property ForWalkerMoney() As Decimal
    ReadOnly Property ForWrapAroundAmount() As Decimal
    ReadOnly Property NationalSneakerRevAmount() As Decimal
    ReadOnly Property NationalSponsorRevAmount() As Decimal
    Property CompanyForecastTeamRollupFlag() As Boolean
    ReadOnly Property EventForecastTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property FundRaisingEventCompany() As CALNENIX.API.CustomerInfo.ICustomer
    Property ManualFlag() As Boolean
    Property CreditAmount() As Decimal
    ReadOnly Property CompanyTransactions() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList
  End Interface
End Namespace
