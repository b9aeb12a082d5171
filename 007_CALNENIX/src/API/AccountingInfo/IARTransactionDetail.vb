' Contract for one detail line of an AR transaction. It holds the account, function code, company,
' base amount, and the intercompany and consolidated GL transaction numbers, currencies and rates.
' The audit stamps, the linked IGLAccountMaster and its description are read-only; the rest can be
' set.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARTransactionDetail classes implement.
  ''' </summary>
  Public Interface IARTransactionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ARTransactionNumber() As Long
    Property OrganizationId() As String
    Property Account() As String
    Property TransactionFunctionCode() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property CompanyNumber() As String
    Property BaseAmount() As Decimal
    Property IntercompanyGLTransactionNumber() As Long
    ''' <summary>
    ''' Each GL currency is exposed twice, as this ICode and as a String property at the end of the
    ''' interface, and both have setters.
    ''' </summary>
    Property IntercompanyGLCurrency() As CALNENIX.API.Core.ICode
    Property IntercompanyGLXrate() As Decimal
    Property ConsolidatedGLTransactionNumber() As Long
    Property ConsolidatedGLCurrency() As CALNENIX.API.Core.ICode
    Property ConsolidatedGLXrate() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    ReadOnly Property AccountDescription() As String
    Property ConsolidatedGLCurrencyString() As String
    Property IntercompanyGLCurrencyString() As String
  End Interface
End Namespace
