Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingFundProductAccountDefault classes implement.
  ''' </summary>
  Public Interface IFundRaisingFundProductAccountDefault
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Fund() As String
    Property ARAccountCompanyNumber() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property ARAccount() As CALNENIX.API.Core.ICode
    Property AgencyDeferredDiscAccount() As CALNENIX.API.Core.ICode
    Property AgencyDiscAccount() As CALNENIX.API.Core.ICode
    Property PplAccount() As CALNENIX.API.Core.ICode
    Property WriteoffAccount() As CALNENIX.API.Core.ICode
    Property RevenueAccount() As CALNENIX.API.Core.ICode
    Property DeferredRevenueAccount() As CALNENIX.API.Core.ICode
    ReadOnly Property AccountMaster() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Property ARAccountString() As String
    Property AgencyDeferredDiscAccountString() As String
    Property AgencyDiscAccountString() As String
    Property PplAccountString() As String
    Property WriteoffAccountString() As String
  End Interface
End Namespace
