' Contract for one line of a budget template. It carries the template's Long id and its own Long
' id, an account and company number, a required flag and a budget account name.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetTemplateDetail classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetTemplateDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventBudgetTemplateId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property DetailDescription() As String
    Property RequiredItemFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property Account() As String
    Property CompanyNumber() As String
    Property FundRaisingEventBudgetTemplateDetailId() As Long
    ''' <summary>
    ''' Returns the plural IFundRaisingEventAccounts collection, whereas EventAccountInfo on a
    ''' budget detail returns a single account.
    ''' </summary>
    ReadOnly Property EventAccountInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts
    Property BudgetAccountName() As String
  End Interface
End Namespace
