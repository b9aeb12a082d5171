' Declares a detail business object keyed by a Long transaction number. It carries account,
' function code, order line, company and a base amount. It also holds two parallel sets of GL
' transaction number, currency code and exchange rate.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the TmpFAR670ARTransactionDetail classes implement.
  ''' </summary>
  Public Interface ITmpFAR670ARTransactionDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ARTransactionNumber() As Long
    Property OrganizationId() As String
    Property Account() As String
    Property TransactionFunctionCode() As String
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property CompanyNumber() As String
    Property BaseAmount() As Decimal
    Property IntercompanyGLTransactionNumber() As Long
    Property IntercompanyGLCurrency() As CALNENIX.API.Core.ICode
    Property IntercompanyGLExchangeRate() As Decimal
    Property ConsolidatedGLTransactionNumber() As Long
    Property ConsolidatedGLCurrency() As CALNENIX.API.Core.ICode
    Property ConsolidatedGLExchangeRate() As Decimal
    ''' <summary>
    ''' Only the added-by and added-on fields are read-only; no changed or concurrency fields are
    ''' declared on this detail.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    Property ReportingJobId() As String
  End Interface
End Namespace
