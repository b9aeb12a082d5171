' Contract for one detail line within a reporting job. It mirrors IARTransactionDetail's account,
' function code, company, amount and GL fields, but has ReportingJobId, a Decimal order line,
' ExchangeRate names, and changed stamps plus a concurrency id. It lacks the linked account and
' the currency strings.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the FAR670ARTransactionDetail classes implement.
  ''' </summary>
  Public Interface IFAR670ARTransactionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ARTransactionNumber() As Long
    Property OrganizationId() As String
    Property Account() As String
    Property TransactionFunctionCode() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property ReportingJobId() As Long
    Property CompanyNumber() As String
    Property BaseAmount() As Decimal
    Property IntercompanyGLTransactionNumber() As Long
    Property IntercompanyGLCurrency() As CALNENIX.API.Core.ICode
    Property IntercompanyGLExchangeRate() As Decimal
    Property ConsolidatedGLTransactionNumber() As Long
    Property ConsolidatedGLCurrency() As CALNENIX.API.Core.ICode
    Property ConsolidatedGLExchangeRate() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
