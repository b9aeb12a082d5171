' Contract for one fund-raising expense: its date, class code with String companion, description,
' Decimal amount, reference, and campaign, fund and appeal strings. The audit fields and
' ConcurrencyId are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingExpense classes implement.
  ''' </summary>
  Public Interface IFundRaisingExpense
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingExpenseId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ExpenseDate() As Date
    Property ExpenseClassCode() As CALNENIX.API.Core.ICode
    Property ExpenseClassCodeString() As String
    Property Description() As String
    Property ExpenseAmount() As Decimal
    Property ExpenseReference() As String
    ''' <summary>
    ''' Campaign, Fund and Appeal are writable String keys, each beside a read-only getter of like
    ''' name that returns the matching object: CampaignInfo, FundInfo and AppealInfo.
    ''' </summary>
    Property Campaign() As String
    Property Fund() As String
    Property Appeal() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property FundInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
    ReadOnly Property AppealInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeal
    ReadOnly Property CampaignInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
  End Interface
End Namespace
