' Defines an AR batch and inherits both IBusinessObject and the accounting ICoreBusinessObject. It
' covers identity, type and status codes, dates, Pos fields, editing operators, read-only totals,
' and the batch's orders, transactions and receipts in several shapes, along with operations that
' open, close, make available, mark, unmark and post the batch. Details holds the per-receipt-type
' IARBatchDetail rows, and the Total properties carry the same control, calculated and deferred
' names as those rows.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatch classes implement.
  ''' </summary>
  Public Interface IARBatch
    Inherits CALNENIX.API.Core.IBusinessObject, CALNENIX.API.AccountingInfo.ICoreBusinessObject
    ''' <summary>
    ''' OrganizationId, OrganizationUnitId and Batch are the three values IARBatches.Fill accepts,
    ''' and the same three appear again on IARBatchDetail and on both receipt views.
    ''' </summary>
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Batch() As String
    ''' <summary>
    ''' Type and status each come in three forms: settable ICode and String forms here, and
    ''' read-only enumeration values through BatchType and BatchStatus.
    ''' </summary>
    Property BatchTypeCode() As CALNENIX.API.Core.ICode
    Property BatchTypeCodeString() As String
    Property BatchStatusCode() As CALNENIX.API.Core.ICode
    Property BatchStatusCodeString() As String
    Property BatchDate() As Date
    Property PostDate() As Date
    Property CCSettledFlag() As Boolean
    Property Comments() As String
    Property PosFlag() As Boolean
    Property PosState() As String
    Property PosPostalCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARBatchDetails
    ReadOnly Property LockBoxHoldingMasters() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasters
    Property EditingOperator() As CALNENIX.API.Core.ICode
    Property EditingOperatorString() As String
    Property EditingUserGroup() As CALNENIX.API.Core.ICode
    Property EditingUserGroupString() As String
    Property PosWarehouseID() As CALNENIX.API.Core.ICode
    Property PosWarehouseIDString() As String
    Property PosCountryCode() As CALNENIX.API.Core.ICode
    Property PosCountryCodeString() As String
    ReadOnly Property BatchType() As CALNENIX.Enumerations.AccountingInfo.BatchType
    ReadOnly Property BatchStatus() As CALNENIX.Enumerations.AccountingInfo.BatchStatus
    ''' <summary>
    ''' The totals are read-only through this interface and come in Control, Calculated, Deferred
    ''' and Difference forms, covering counts and base and actual amounts as their names show.
    ''' </summary>
    ReadOnly Property TotalControlCount() As Long
    ReadOnly Property TotalCalculatedCount() As Long
    ReadOnly Property TotalBaseControlAmount() As Decimal
    ReadOnly Property TotalBaseCalculatedAmount() As Decimal
    ReadOnly Property TotalActualControlAmount() As Decimal
    ReadOnly Property TotalActualCalculatedAmount() As Decimal
    ReadOnly Property TotalBaseDeferredAmount() As Decimal
    ReadOnly Property TotalActualDeferredAmount() As Decimal
    ReadOnly Property TotalDifferenceCount() As Long
    ReadOnly Property TotalBaseDifferenceAmount() As Decimal
    ''' <summary>
    ''' These read-only state queries sit beside PostBatch, CloseBatchForEdit and the deferred
    ''' marking methods, so a caller can check state before choosing an operation.
    ''' </summary>
    ReadOnly Property IsBatchPosted() As Boolean
    ReadOnly Property IsBatchClosed() As Boolean
    ReadOnly Property IsDirectPostingBatch() As Boolean
    ReadOnly Property IsDeferredPostingBatch() As Boolean
    ReadOnly Property TotalActualAmountDifference() As Decimal
    ''' <summary>
    ''' The batch's contents are exposed in several shapes: order masters and order lines, AR
    ''' transactions and receipts, and view lists that add payor or bill and ship information.
    ''' </summary>
    ReadOnly Property BatchOrders() As CALNENIX.API.OrderInfo.IOrderMasters
    ReadOnly Property BatchOrderLines() As CALNENIX.API.OrderInfo.IOrderDetails
    ReadOnly Property BatchTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property BatchReceipts() As CALNENIX.API.AccountingInfo.IARReceipts
    ReadOnly Property BatchReceiptsWithPayorInfo() As CALNENIX.API.AccountingInfo.IARBatchReceiptViewList
    ReadOnly Property BatchTransactionWithBillShipInfo() As CALNENIX.API.AccountingInfo.IARTransactionBillShipInfoViewList
    ReadOnly Property BatchOrderLinesWithBillShipInfo() As CALNENIX.API.OrderInfo.IOrderDetailInfoViewList
    ReadOnly Property TotalDepositAmount() As Decimal
    ReadOnly Property TotalPendingReceipts() As Long
    ReadOnly Property DoesBatchBalance() As Boolean
    Property SpeedDonationEntryMasters() As CALNENIX.API.Core.ISpeedDonationEntryMasters
    ReadOnly Property OrderMasterAsyncs() As CALNENIX.API.OrderInfo.IOrderMasterAsyncs
    ReadOnly Property OrderMasterAsyncDetailsViewList() As CALNENIX.API.OrderInfo.IOrderMasterAsyncDetailsViewList
    ReadOnly Property TotalUnprocessedAsyncReceipts() As Long
    ReadOnly Property IsBatchOpenedInCurrentInstanceForUser() As Boolean
    ReadOnly Property HasPermissionToOpenAndCloseBatch() As Boolean
    Property CurrentEditingOperator() As CALNENIX.API.Core.ICode
    Property CurrentEditingOperatorString() As String
    Property PosCounty() As String
    Property PosCity() As String
    ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' ReceiptTypeGLCashAccountTable is an untyped Hashtable, so its keys and values come back as
    ''' Object and must be cast.
    ''' </summary>
    ReadOnly Property ReceiptTypeGLCashAccountTable() As Hashtable
    ReadOnly Property HasPermissionToPostBatch() As Boolean
    ''' <summary>
    ''' Most operations return Boolean, so callers should check the result; the interface itself
    ''' fixes no order for opening, closing, making available, marking and posting.
    ''' </summary>
    Function OpenBatchForEdit() As Boolean
    Function CloseBatchForEdit() As Boolean
    Function MakeBatchAvailable() As Boolean
    Function MarkDeferredBatchForPosting() As Boolean
    Function UnmarkDeferredBatchForPosting() As Boolean
    Sub CreateDefaultBatchDetailRecords()
    Function PostBatch() As Boolean
    Function CanAccessCurrentBatch(ByVal Privilege As String) As Boolean
    Function CloseASpecificBatch(ByVal Batch As String) As Boolean
    Function CreateRapidDonationReceipt() As CALNENIX.API.Core.ISpeedDonationEntryMasters
    Function HasPermissionToMakeBatchAvailable() As Boolean
  End Interface
End Namespace
