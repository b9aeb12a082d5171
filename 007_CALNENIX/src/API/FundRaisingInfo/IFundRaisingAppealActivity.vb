' Contract for one activity recorded against a fund-raising appeal. It carries its own numeric id,
' the appeal's organization keys, a coded activity type, a contact count, and list, key and market
' codes. Details exposes customer activity rows, and the Info properties return the parent appeal
' and the marketing master objects as read-only navigations.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAppealActivity classes implement.
  ''' </summary>
  Public Interface IFundRaisingAppealActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingAppealActivityId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Appeal() As String
    Property ActivityDate() As Date
    Property AppealActivityCode() As CALNENIX.API.Core.ICode
    Property AppealActivityCodeString() As String
    Property Description() As String
    Property ContactCount() As Integer
    Property Campaign() As String
    Property Fund() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Details has no setter; its contents are reached through the returned ICustomerActivities
    ''' collection.
    ''' </summary>
    ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerActivities
    Property ListCode() As String
    Property KeyCode() As String
    Property MarketCode() As String
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property MarketingMailMasterInfo() As CALNENIX.API.MarketingInfo.IMarketingMailMaster
    ReadOnly Property MarketingMarketMasterInfo() As CALNENIX.API.MarketingInfo.IMarketingMarketMaster
    ReadOnly Property MarketingListMasterInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
  End Interface
End Namespace
