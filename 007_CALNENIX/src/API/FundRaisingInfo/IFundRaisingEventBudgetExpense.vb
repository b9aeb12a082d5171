' Contract for one expense recorded against a budget line, linked by
' FundRaisingEventBudgetDetailId. It holds a date, class code, amount, vendor ids and name,
' reference, contract, and account and organization keys.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetExpense classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetExpense
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventBudgetDetailId() As Long
    Property FundRaisingEventBudgetExpenseId() As Long
    Property ExpenseDate() As Date
    Property ExpenseClassCode() As CALNENIX.API.Core.ICode
    Property Amount() As Decimal
    Property VendorMasterCustomerId() As String
    Property VendorSubCustomerId() As Integer
    Property VendorName() As String
    Property ExpenseReference() As String
    Property ExpenseContract() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    Property Comments() As String
    ''' <summary>
    ''' VendorCustomer is read-only and sits beside writable vendor ids and a writable VendorName.
    ''' Nothing in the interface keeps them consistent.
    ''' </summary>
    ReadOnly Property VendorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' TotalExpenseAmount is writable like Amount, and the interface does not link the two.
    ''' </summary>
    Property TotalExpenseAmount() As Decimal
    ReadOnly Property ConcurrencyId() As Long
    Property Account() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CompanyNumber() As String
  End Interface
End Namespace
