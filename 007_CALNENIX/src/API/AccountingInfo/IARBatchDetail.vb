Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatchDetail classes implement.
  ''' </summary>
  Public Interface IARBatchDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Batch() As String
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property DebitAccount() As String
    Property ControlCount() As Long
    Property BaseControlAmount() As Decimal
    Property ActualControlAmount() As Decimal
    Property CalculatedCount() As Long
    Property BaseCalculatedAmount() As Decimal
    Property ActualCalculatedAmount() As Decimal
    Property BaseDeferredAmount() As Decimal
    Property ActualDeferredAmount() As Decimal
    Property Xrate() As Decimal
    Property XrateDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Receipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property ActualDifferenceAmount() As Decimal
    ReadOnly Property BaseDifferenceAmount() As Decimal
    ReadOnly Property DifferenceCount() As Long
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BatchInfo() As CALNENIX.API.AccountingInfo.IARBatch
    Property BaseCurrencyAdjustmentAmount() As Decimal
    ReadOnly Property ReceiptTypeCountDifference() As Long
    ReadOnly Property ReceiptTypeBaseAmountDifference() As Decimal
    ReadOnly Property ReceiptTypeActualAmountDifference() As Decimal
    ReadOnly Property ReceiptTypeDepositAmount() As Decimal
    ReadOnly Property IsBaseCurrency() As Boolean
    ReadOnly Property IsDeferredPostingBatch() As Boolean
    ReadOnly Property IsDirectPostingBatch() As Boolean
    ReadOnly Property BatchReceipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    ReadOnly Property GLCashAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccount
    Property IsReceiptTypeAutoUpdated() As Boolean
    Property PaymentHandler() As CALNENIX.API.Core.ICode
    Property MerchantId() As String
    Property Vendor() As String
    Property CurrencyCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
    Sub CreateCurrencyCodeList()
    Property PaymentHandlerString() As String
    Property ReceiptTypeCodeString() As String
  End Interface
End Namespace
