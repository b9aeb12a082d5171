' Declares the state for returning one order line: quantities, warehouse and bin choices, refund,
' receivable, payable and adjustment amounts, receipt flags and counts, and the accounts involved.
' RecomputeValuesAfterChange takes a detail object and a returned quantity, UpdateRefundAmount
' applies an amount to one receipt, and CreateRefundAndSaveReturn reports its outcome as a
' Boolean.
Imports System.ComponentModel

Namespace API.Core
<Bindable(True), ListBindable(True)>
Public Interface IReturn
    Property IsReturnValid() As Boolean
    Property IsReturnable() As Boolean
    Property IsSaved() As Boolean
    Property CashAccount() As String
    ''' <summary>
    ''' Warehouse and bin are each held twice, original and selected; IsReturnToOriginalWarehouse
    ''' and IsReturnToInventory sit beside them, and WareHouseList supplies the codes to pick from.
    ''' </summary>
    Property OriginalWareHouse() As String
    Property OriginalBinLocation as String
    Property SelectedWareHouse() As String
    Property SelectedBinLocation as String
    Property IsRefundPossible() As Boolean
    Property PayableAccount() As String
    Property IsReturnToInventory() As Boolean
    Property IsReturnToOriginalWarehouse() As Boolean
    Property IsPreSettled As Boolean
    Property IsMultipleReciepts as Boolean
    Property RefundReference() As String
    Property OrderNo() As String
    Property Description() As String
    Property RemainingProductAmount() As Decimal
    Property OriginalQuantity() As Integer
    Property LineToBeReturned() As Integer
    Property NewLineTotal() As Decimal
    Property ReceiptTotal() As Decimal
    Property CancellationFees() As Decimal
    Property ActualRefund() As Decimal
    Property AccountPayable() As Decimal
    Property Invoiced() As Decimal
    Property AccountReceivable() As Decimal
    Property ArAccount As String
    Property ARCompany As String
    Property OriginalShipAmount() As Decimal
    Property ShipAmount() As Decimal
    Property QuantityReturned() As Integer
    Property IsCancelFeeOverridden() As Boolean
    ReadOnly Property ReceiptDetails() As ICancellationReceiptDetails
    ''' <summary>
    ''' Takes the master record as a plain Object and reports its outcome only as a Boolean.
    ''' </summary>
    Function CreateRefundAndSaveReturn(ByVal oMaster As Object) As Boolean
    Sub RecomputeValuesAfterChange(ByVal oDetail As BusinessObject, ByVal QtyReturned As Integer)
    ''' <summary>
    ''' The receipt is identified by its Long number, and the Boolean flag marks whether the amount
    ''' is a receipt-level change.
    ''' </summary>
    Sub UpdateRefundAmount(ByVal ReceiptNumber As Long, ByVal RefundAmount As Decimal, ByVal IsReceiptLevelChange As Boolean)
    Property OrderExchangeRate() As Decimal
    Property OrderBalance() As Decimal
    Property IsCCReceiptExists() As Boolean
    Property IsMultipleReceipt() As Boolean
    Property ReceiptCountDescription() As String
    Property CCReceiptCountDescription() As String
    Property IsMultipleCCReceipts() As Boolean
    Property IsReturnComponents() As Boolean
    Property LeftOnAccount() As Decimal
    ReadOnly Property WareHouseList() As ICodeList
    ReadOnly Property ReturnReasonList() As ICodeList
    Property Container() As IReturns
    Property Comments() As String
    ReadOnly Property InvoiceCurrency() As String
    Property ActualAdjustment() As Decimal
    ''' <summary>
    ''' Original and new figures sit side by side for the line discount, line amount and order
    ''' amount, so the effect of the return can be read as their difference.
    ''' </summary>
    Property OriginalLineDiscountAmount() As Decimal
    Property NewLineDiscountAmount() As Decimal
    Property OriginalOrderAmount() As Decimal
    Property OriginalLineAmount() As Decimal
    Property NewOrderAmount() As Decimal
    ''' <summary>
    ''' RecomputeFlag is a nullable Boolean, so besides True and False it has an unset state that
    ''' callers must test with HasValue.
    ''' </summary>
    Property RecomputeFlag() As Nullable(Of Boolean)
    Property TotalBalance() As Decimal
    Property BalanceAfterRefund() As Decimal
    Property IsPayPalReceiptExists() As Boolean
    Property CanShowReturnToInventory() As Boolean
End Interface
End Namespace
