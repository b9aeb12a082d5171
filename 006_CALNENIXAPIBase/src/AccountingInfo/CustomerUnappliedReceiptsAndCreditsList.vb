' Builds a bindable list of a bill-to customer's unapplied receipts and credits, and moves
' selected ones onto the lines of one target order. Fill loads the target order and then queries
' the balance view for that customer's credit rows in the order's organisation, unit and currency.
' For each row it nets the matching AR transactions, and keeps rows that net to a credit.
' SetSelected and SetUnSelected keep a running count and total, and cap the amount to move at the
' order's positive line balance. SaveCreditTransfer validates, spreads the selected credits over
' the order lines in pay-priority order, and creates one receipt transfer per posted receipt
' through CalculateAndTransferReceipts. Problems are added as CustomerCreditsTransferIssues to the
' target order's ValidationIssues rather than thrown, so Fill must run before any selection or
' save.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Common
Imports Milerel.DataServices.Common
Imports System.Text
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports CALNENIX.Enumerations
Namespace AccountingInfo
    <Serializable()> _
    <ComponentModel.ListBindable(True)> _
    <ComponentModel.Bindable(True)> _
    Public Class CustomerUnappliedReceiptsAndCreditsList
        Inherits BindingList(Of ICustomerUnappliedReceiptsAndCredits)
        Implements ICustomerUnappliedReceiptsAndCreditsList


        ''' <summary>
        ''' Target order that credits are moved onto, set only by Fill. The selection, validation,
        ''' save and issue methods all dereference it.
        ''' </summary>
        Private _OrderMasterTo As CALNENIX.API.OrderInfo.IOrderMaster
        ''' <summary>
        ''' Loaded only while still Nothing, so a second Fill with another order number keeps the
        ''' first target order.
        ''' </summary>
        Private _OrderMastersTo As CALNENIX.API.OrderInfo.IOrderMasters
        ''' <summary>
        ''' Bill-to customer copied from the target order. It filters both the credit query and the
        ''' AR transactions that are netted in Fill.
        ''' </summary>
        Private _BillMasterCustomerID As String
        Private _BillSubCustomerID As Integer
        ''' <summary>
        ''' Cached total of the selected lines. While the flag below is False, the getter rebuilds
        ''' it from the items' Selected flags.
        ''' </summary>
        Private _TotalAmountSelected As Decimal = 0
        Private _IsTotalAmountSelectedCalculated As Boolean = False
        ''' <summary>
        ''' Cached count of the selected lines, computed lazily in the same way as the total.
        ''' </summary>
        Private _NumberOfLinesSelected As Integer = 0
        Private _IsNumberOfLinesSelectedComputed As Boolean = False
        ''' <summary>
        ''' Selected total capped at the order balance. SetSelected and SetUnSelected set it, and
        ''' ValidateCreditTransferData checks it.
        ''' </summary>
        Private _ReceiptAmountToBeTransferred As Decimal = 0
        Private _IsReceiptAmountToBeTransferredComputed As Decimal
        ''' <summary>
        ''' Incremented once per receipt transfer created. Nothing shown resets it, so it counts
        ''' across every save made on this instance.
        ''' </summary>
        Private _NumberOfReceiptsTransferred As Integer = 0
        Private _BusinessContext As BusinessContext
        ''' <summary>
        ''' When True, line balances leave out transactions whose type code is "9".
        ''' </summary>
        Private _ApplyCreditsDeferredAmount As Boolean


#Region "Credit Transfer"

        ''' <summary>
        ''' Clears the total and then selects lines from the top. It stops at the first refusal,
        ''' leaving the earlier lines selected. Example: order balance 100 and lines of 60, 50 and
        ''' 30. The first two are taken (total 110, amount to transfer 100), and the third is
        ''' refused because 110 is at least 100.
        ''' </summary>
        Public Function SelectAll() As Boolean
            TotalAmountSelected = 0
            For i As Integer = 0 To Count - 1
                If SetSelected(i) = False Then
                    Return False
                End If
            Next
            Return True
        End Function

        Public Sub UnSelectAll()
            For i As Integer = 0 To Count - 1
                SetUnSelected(i)
            Next
        End Sub

        ''' <summary>
        ''' The check runs before the line is added, so the last accepted line may push the total
        ''' past the order balance. Example: balance 100, total 60, line of 50 gives a total of 110,
        ''' while ReceiptAmountToBeTransferred is capped at 100. Once the total reaches the balance,
        ''' further selections add an issue and return False.
        ''' </summary>
        Public Function SetSelected(index As Integer) As Boolean
            Dim orderTotal As Decimal = GetOrderBalanceFromLinesHavingBalance(_OrderMasterTo)
            If TotalAmountSelected >= orderTotal Then
                Dim issue As CustomerCreditsTransferIssues = GetCustomerCreditsIssue("Total Amount Selected Issue")
                issue.SelectedReceiptAmountIssue = True
                _OrderMasterTo.ValidationIssues.Add(issue)
                Return False
            End If
            ' The count only rises for a line that was not already selected.
            If Me.Item(index).Selected = False Then
                NumberOfLinesSelected += 1
            End If
            TotalAmountSelected += Me.Item(index).AvailableAmount
            Me.Item(index).Selected = True
            If TotalAmountSelected >= orderTotal Then
                ReceiptAmountToBeTransferred = orderTotal
            Else
                ReceiptAmountToBeTransferred = TotalAmountSelected
            End If
            Return True
        End Function

        ''' <summary>
        ''' Does nothing for a line that is not selected. Otherwise it reverses SetSelected and
        ''' recomputes the cap against the order's current balance.
        ''' </summary>
        Public Sub SetUnSelected(index As Integer)
            If Me.Item(index).Selected = True Then
                NumberOfLinesSelected -= 1
                TotalAmountSelected -= Me.Item(index).AvailableAmount
                Me.Item(index).Selected = False
                Dim _orderTotal As Decimal = GetOrderBalanceFromLinesHavingBalance(_OrderMasterTo)
                If TotalAmountSelected >= _orderTotal Then
                    ReceiptAmountToBeTransferred = _orderTotal
                Else
                    ReceiptAmountToBeTransferred = TotalAmountSelected
                End If
            End If
        End Sub

        ''' <summary>
        ''' Selection already caps the amount at the balance. The second check therefore fails only
        ''' when the order balance has fallen since selection, or when the property was set
        ''' directly.
        ''' </summary>
        Private Function ValidateCreditTransferData() As Boolean
            If NumberOfLinesSelected = 0 Then
                Dim issue As CustomerCreditsTransferIssues = GetCustomerCreditsIssue("Number of Lines Selected Issue")
                issue.NumberOfLinesSelectedIssue = True
                _OrderMasterTo.ValidationIssues.Add(issue)
                Return False
            End If
            If ReceiptAmountToBeTransferred > GetOrderBalanceFromLinesHavingBalance(_OrderMasterTo) Then
                Dim issue As CustomerCreditsTransferIssues = GetCustomerCreditsIssue("Total Amount Selected Issue")
                issue.SelectedReceiptAmountIssue = True
                _OrderMasterTo.ValidationIssues.Add(issue)
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Runs validation first, and nothing is transferred when it fails. It then maps each order
        ''' line to its balance and fixes how much each line receives in pay-priority order. Finally
        ''' it moves each selected credit onto those lines through CalculateAndTransferReceipts.
        ''' </summary>
        Public Function SaveCreditTransfer() As Boolean
            ' Keyed by OrderLineNumber. SortedList.Add throws on a duplicate key, so line numbers
            ' must be unique within the order.
            Dim sortedListWithOrderLineNumberAndLineBalanceAmount As New SortedList()
            Dim totalAmountToBeTransferred As Decimal = 0
            Dim totalAmountToBeTransferredToBeAppliedOnCurrentLine As Decimal = 0
            Dim sortedListWithPriorityLineNumberLineBalanceAndOrderLine As New SortedList()
            Dim totalBalance As Decimal = 0
            Dim issue As CustomerCreditsTransferIssues
            Dim TrasferFailed As Boolean
            Dim AmountTransferedToLine As Decimal = 0

            Dim OrderDetails As CALNENIX.API.OrderInfo.IOrderDetails = _OrderMasterTo.Details
            Dim orderLineToRead As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
            Dim AmountToAvailableBalLine As Decimal = CDec(0)

            If Not ValidateCreditTransferData() Then
                Return False
            End If
            ' Line balances are captured before the sort below, and later lookups are by line
            ' number, so the sort does not disturb this map.
            For i As Integer = 0 To CType(_OrderMasterTo.Details, IBusinessObjectCollection).Count - 1
                sortedListWithOrderLineNumberAndLineBalanceAmount.Add(_OrderMasterTo.Details.Item(i).OrderLineNumber, GetLineBalanceAmountInclDefTransactions(_OrderMasterTo.AmountDisplayMode, _OrderMasterTo.Details.Item(i)))
            Next

            ' Sorts the target order's own Details collection in place, by PayPriority and then by
            ' line number. The order keeps this new sequence after the save.
            Dim sortPropertyInfoArray(1) As ISortPropertyInfo
            sortPropertyInfoArray(0) = New SortPropertyInfo("PayPriority", CALNENIX.Enumerations.SortDirection.Ascending)
            sortPropertyInfoArray(1) = New SortPropertyInfo("OrderLineNumber", CALNENIX.Enumerations.SortDirection.Ascending)
            CType(OrderDetails, IBusinessObjectCollection).Sort(sortPropertyInfoArray)

            ' The pool to spread is the sum of selected lines with a positive available amount. It
            ' is not capped here at ReceiptAmountToBeTransferred.
            For I As Integer = 0 To Me.Count - 1
                If Me.Item(I).Selected = True AndAlso Me.Item(I).AvailableAmount > 0 Then
                    totalAmountToBeTransferred += Me.Item(I).AvailableAmount
                End If
            Next
            ' Walks lines in priority order and gives each positive-balance line the smaller of
            ' its balance and what remains. Example: pool 150, line A balance 100, then line B
            ' balance 80, gives A 100 and B 50, then stops.
            For si As Integer = 0 To CType(OrderDetails, IBusinessObjectCollection).Count - 1
                orderLineToRead = OrderDetails(si)
                If sortedListWithOrderLineNumberAndLineBalanceAmount(orderLineToRead.OrderLineNumber) > 0 Then
                    totalBalance = sortedListWithOrderLineNumberAndLineBalanceAmount(orderLineToRead.OrderLineNumber)
                    If totalAmountToBeTransferred < totalBalance Then
                        totalBalance = totalAmountToBeTransferred
                    End If
                    ' This list is keyed by line number, so the loop below visits the allocated
                    ' lines in line-number order. The amount each line receives has already been
                    ' fixed here by priority.
                    sortedListWithPriorityLineNumberLineBalanceAndOrderLine.Add(orderLineToRead.OrderLineNumber, Tuple.Create(Of Decimal, CALNENIX.API.OrderInfo.IOrderDetail)(totalBalance, orderLineToRead))
                    totalAmountToBeTransferred -= totalBalance
                    If totalAmountToBeTransferred <= 0 Then
                        Exit For
                    End If
                End If
            Next
            ' For each selected credit, fills the allocated lines in turn and subtracts what was
            ' moved from that line's remaining allocation. It moves on to the next credit once
            ' this one is used up.
            For Balance As Integer = 0 To Me.Count - 1
                If Me.Item(Balance).Selected Then
                    ' A local copy is used because CalculateAndTransferReceipts also lowers the
                    ' item's AvailableAmount as it transfers.
                    AmountToAvailableBalLine = Me.Item(Balance).AvailableAmount
                    For i As Integer = 0 To sortedListWithPriorityLineNumberLineBalanceAndOrderLine.Keys.Count - 1
                        orderLineToRead = CType(sortedListWithPriorityLineNumberLineBalanceAndOrderLine.GetByIndex(i), Tuple(Of Decimal, CALNENIX.API.OrderInfo.IOrderDetail)).Item2
                        If sortedListWithOrderLineNumberAndLineBalanceAmount(orderLineToRead.OrderLineNumber) > 0 Then
                            AmountTransferedToLine = CalculateAndTransferReceipts(Me.Item(Balance), orderLineToRead, CType(sortedListWithPriorityLineNumberLineBalanceAndOrderLine.GetByIndex(i), Tuple(Of Decimal, CALNENIX.API.OrderInfo.IOrderDetail)).Item1)
                            AmountToAvailableBalLine -= AmountTransferedToLine
                            ' Replacing the value under the same key keeps the index positions
                            ' stable, so the loop index stays valid.
                            sortedListWithPriorityLineNumberLineBalanceAndOrderLine(orderLineToRead.OrderLineNumber) = Tuple.Create(Of Decimal, CALNENIX.API.OrderInfo.IOrderDetail)(CType(sortedListWithPriorityLineNumberLineBalanceAndOrderLine.GetByIndex(i), Tuple(Of Decimal, CALNENIX.API.OrderInfo.IOrderDetail)).Item1 - AmountTransferedToLine, orderLineToRead)
                            If AmountToAvailableBalLine <= 0 Then
                                Exit For
                            End If
                        End If
                    Next
                    AmountToAvailableBalLine = 0
                End If
            Next

            ' Success means at least one receipt transfer has been created by this instance.
            ' Otherwise the method returns False.
            If _NumberOfReceiptsTransferred > 0 Then
                Return True
            Else
                Return TrasferFailed
            End If

        End Function
        ''' <summary>
        ''' Moves up to the smaller of the credit's available amount and the line's allocation. It
        ''' draws on the credit's posted receipts one at a time and returns the total actually
        ''' moved. Example: available 70 and allocation 50 give a target of 50. A receipt netting
        ''' -30 moves 30, and the next receipt netting -40 moves the remaining 20, so the method
        ''' returns 50.
        ''' </summary>
        Private Function CalculateAndTransferReceipts(transferFromLine As ICustomerUnappliedReceiptsAndCredits, transferToDetailLine As CALNENIX.API.OrderInfo.IOrderDetail, transferToLineBalance As Decimal) As Decimal
            Dim availableOrderLineTransactionAmount As Decimal = 0
            Dim receiptAmountForThisOrderLine As Decimal
            Dim receipts As IARReceipts
            Dim runningTransferAmount As Decimal = 0
            Dim selectedTransferAmountLine As Decimal = 0
            Dim totalTransferAmount As Decimal = 0
            Dim issue As CustomerCreditsTransferIssues
            Dim tempTxnAmount As Decimal = 0
            Dim transferDate As Date = App.ServerDateTime.Date
            receipts = GetReceiptsForTransfer(transferFromLine)

            With transferFromLine

                ' A negative available amount moves nothing, and the method returns 0.
                If .AvailableAmount >= 0 Then
                    If Math.Abs(transferToLineBalance) > .AvailableAmount Then
                        runningTransferAmount = .AvailableAmount
                    Else
                        runningTransferAmount = transferToLineBalance
                    End If
                    For i As Integer = 0 To CType(receipts, IBusinessObjectCollection).Count - 1
                        If receipts(i).PostedFlag Then
                            receiptAmountForThisOrderLine = GetReceiptAmountForThisOrderLine(receipts(i).Transactions, transferFromLine.OrderNumber, transferFromLine.OrderLineNumber)
                            ' Only a receipt that nets to a credit (a negative amount) on the
                            ' source line is used. Its sign is flipped so it can be compared with
                            ' the remaining target.
                            If receiptAmountForThisOrderLine < 0 Then
                                receiptAmountForThisOrderLine = receiptAmountForThisOrderLine * -1
                                If receiptAmountForThisOrderLine <= runningTransferAmount Then
                                    tempTxnAmount = receiptAmountForThisOrderLine
                                Else
                                    tempTxnAmount = runningTransferAmount
                                End If

                                ' By default the transfer is dated with the server date. When an
                                ' adjustment financial batch exists for this organisation and
                                ' unit, the batch date is used instead.
                                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso
                                [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                                    transferDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                                End If
                                ' changes for user story '340755.AR_CREDITTRANSFER.OP.ADV.CCADV.12: Add validation for date into the Transfer Complete button.'
                                If receipts(i).ReceiptDate > transferDate Then
                                    ' A receipt dated after the transfer date is skipped and
                                    ' recorded as an issue, and the loop carries on with the next
                                    ' receipt.
                                    issue = GetCustomerCreditsIssue("Transfer Date Issue")
                                    issue.InvalidCreditTransferDateIssue(Convert.ToString(receipts(i).ReceiptNumber))
                                    _OrderMasterTo.ValidationIssues.Add(issue)
                                Else
                                    ' Amounts and the counter change only when the receipt reports
                                    ' that the line-level transfer was created.
                                    If receipts(i).CreateReceiptTransferLineLevel(.OrderNumber, .OrderLineNumber, transferToDetailLine.OrderNumber, transferToDetailLine.OrderLineNumber, tempTxnAmount) Then
                                        totalTransferAmount += tempTxnAmount
                                        .AvailableAmount -= tempTxnAmount
                                        runningTransferAmount -= tempTxnAmount
                                        Me._NumberOfReceiptsTransferred += 1
                                        If runningTransferAmount <= 0 Then
                                            Exit For
                                        End If
                                    End If
                                End If

                            End If
                        End If
                    Next
                End If
            End With
            Return totalTransferAmount
        End Function

        ''' <summary>
        ''' Finds the transactions that match the order and line, and sums their actual amounts,
        ''' leaving out type code "9". No matches gives 0.
        ''' </summary>
        Private Function GetReceiptAmountForThisOrderLine(transactions As IARTransactions, orderNumber As String, orderLineNumber As Integer) As Decimal
            Dim resultAmount As Decimal = Nothing
            Dim surrogateKey As New ListDictionary
            surrogateKey.Add("OrderNumber", orderNumber)
            surrogateKey.Add("OrderLineNumber", orderLineNumber)
            Dim systemBusinessObjects As IBusinessObject() = CType(transactions, IBusinessObjectCollection).FindAll(surrogateKey)
            Dim transaction As IARTransaction
            For Each transaction In systemBusinessObjects
                If Not Utilities.StringsEqual(transaction.TransactionTypeCodeString, "9") Then
                    resultAmount += transaction.ActualAmount
                End If
            Next
            Return resultAmount
        End Function

        ''' <summary>
        ''' Loads the source line's AR transactions, matched on its order, line, subsystem and
        ''' ship-to customer and on the target order's currency. It then collects their receipts
        ''' once each. Transactions with a receipt number of zero or less contribute none.
        ''' </summary>
        Private Function GetReceiptsForTransfer(unappliedLine As ICustomerUnappliedReceiptsAndCredits) As IARReceipts
            Dim _arTransactions As IARTransactions = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
            _arTransactions.Filter.Add("OrderNumber", unappliedLine.OrderNumber)
            _arTransactions.Filter.Add("OrderLineNumber", unappliedLine.OrderLineNumber)
            _arTransactions.Filter.Add("Subsystem", unappliedLine.Subsystem)
            _arTransactions.Filter.Add("ShipMasterCustomerID", unappliedLine.ShipMasterCustomerID)
            _arTransactions.Filter.Add("ShipSubCustomerID", unappliedLine.ShipSubCustomerID)
            _arTransactions.Filter.Add("PaymentCurrencyCode", _OrderMasterTo.CurrencyCodeString)
            _arTransactions.Fill()

            Dim _arReceipts As IARReceipts = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARReceipts"), IARReceipts)
            For receiptCounter As Integer = 0 To CType(_arTransactions, IBusinessObjectCollection).Count - 1
                If _arTransactions.Item(receiptCounter).ReceiptNumber > 0 AndAlso CType(_arReceipts, IBusinessObjectCollection).FindObject("ReceiptNumber", _arTransactions.Item(receiptCounter).ReceiptNumber) Is Nothing Then
                    _arReceipts.Add(_arTransactions.Item(receiptCounter).ReceiptInfo)
                End If
            Next
            Return _arReceipts
        End Function
        ''' <summary>
        ''' Exposes the protected OnListChanged so code outside the list can notify bound controls.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(e As System.ComponentModel.ListChangedEventArgs) Implements ICustomerUnappliedReceiptsAndCreditsList.RaiseListChangedEvenet
            OnListChanged(e)
        End Sub
#End Region

        ''' <summary>
        ''' An item holds no resources of its own, so the list is only emptied.
        ''' </summary>
        Public Sub Dispose() Implements ICustomerUnappliedReceiptsAndCreditsList.Dispose
            Clear()
        End Sub

        ''' <summary>
        ''' Returns a new item that is not yet in the list.
        ''' </summary>
        Public Function CreateNew() As ICustomerUnappliedReceiptsAndCredits Implements ICustomerUnappliedReceiptsAndCreditsList.CreateNew
            Return New CustomerUnappliedReceiptsAndCredits()
        End Function

        ''' <summary>
        ''' Appends the item and returns its index, which is always the last position.
        ''' </summary>
        Public Function Add(CustomerUnappliedReceiptsAndCredits As ICustomerUnappliedReceiptsAndCredits) As Integer Implements ICustomerUnappliedReceiptsAndCreditsList.Add
            MyBase.Add(CustomerUnappliedReceiptsAndCredits)
            Return (Count - 1)
        End Function

        ''' <summary>
        ''' Returns the index of the new item, not the item itself.
        ''' </summary>
        Public Function AddNew() As Integer Implements ICustomerUnappliedReceiptsAndCreditsList.AddNew
            Dim item As New CustomerUnappliedReceiptsAndCredits()
            Return Add(item)
        End Function

        ''' <summary>
        ''' An index outside 0 to Count - 1 raises a CalnenixException.
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Integer) As ICustomerUnappliedReceiptsAndCredits Implements ICustomerUnappliedReceiptsAndCreditsList.Item
            Get
                If Index >= 0 And Index < Count Then
                    Return Items.Item(Index)
                Else
                    Throw New CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.High)
                End If
            End Get
        End Property
        ''' <summary>
        ''' Nothing until Fill has loaded the target order.
        ''' </summary>
        Public ReadOnly Property OrderMasterTo As IBusinessObject Implements ICustomerUnappliedReceiptsAndCreditsList.OrderMasterTo
            Get
                Return _OrderMasterTo
            End Get
        End Property

        ''' <summary>
        ''' Rows are appended to whatever the list already holds.
        ''' </summary>
        Public Sub Fill(ByVal OrderNumber As String) Implements ICustomerUnappliedReceiptsAndCreditsList.Fill
            Dim objSimpleRequest As CALNENIX.DataAccess.SimpleRequest = Nothing
            Dim resulDs As DataSet = Nothing
            Dim unappliedLine As CustomerUnappliedReceiptsAndCredits = Nothing
            Dim arTransaction As IARTransactions = Nothing
            Dim indexCount As Integer = 0
            Dim amountToTransfer As Decimal = 0
            ' The first order returned for the number becomes the target. Its display mode is set
            ' to Transaction, so the balance methods here sum actual amounts rather than base
            ' amounts.
            If _OrderMastersTo Is Nothing Then
                _OrderMastersTo = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.OrderInfo, "OrderMasters"), CALNENIX.API.OrderInfo.IOrderMasters)
                _OrderMastersTo.Fill(OrderNumber)
                _OrderMasterTo = _OrderMastersTo.Item(0)
                _OrderMasterTo.AmountDisplayMode = CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay.Transaction
                _BillMasterCustomerID = _OrderMasterTo.BillMasterCustomerId
                _BillSubCustomerID = _OrderMasterTo.BillSubCustomerId
            End If
            Dim query As String = CreateQuearyForList()
            objSimpleRequest = New CALNENIX.DataAccess.SimpleRequest("CustomerCredits", query, Nothing)
            resulDs = ReturnDataTableQuery(objSimpleRequest)
            ' For each credit row, nets all AR transactions on that order line for this bill-to
            ' customer and the order's currency, with the sign flipped so credits count as
            ' positive.
            For index As Integer = 0 To resulDs.Tables(0).Rows.Count - 1
                amountToTransfer = 0
                Dim dataRow As DataRow = resulDs.Tables(0).Rows(index)
                arTransaction = CType(GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
                arTransaction.Filter.Add("OrderNumber", dataRow.Item("Order_NO"))
                arTransaction.Filter.Add("OrderLineNumber", dataRow.Item("Order_Line_NO"))
                arTransaction.Fill()
                For i As Integer = 0 To CType(arTransaction, IBusinessObjectCollection).Count - 1
                    If arTransaction.Item(i).BillMasterCustomerId = Me._BillMasterCustomerID AndAlso arTransaction.Item(i).BillSubCustomerId = Me._BillSubCustomerID AndAlso arTransaction.Item(i).PaymentCurrencyCode = _OrderMasterTo.CurrencyCodeString Then
                        amountToTransfer += (arTransaction.Item(i).ActualAmount * -1)
                    End If
                Next
                ' Only rows that net to a credit become list items. The amount offered is the
                ' smaller of the net and the balance. Example: transactions of -80 and +20 net to
                ' 60, and with a balance of 75 the line offers 60.
                If amountToTransfer > 0 Then
                    unappliedLine = CreateNew()
                    ' RowIndex counts only the rows added, so it matches list positions when the
                    ' list started empty.
                    unappliedLine.RowIndex = indexCount
                    Me.Add(unappliedLine)
                    unappliedLine.Selected = False
                    unappliedLine.OrderNumber = dataRow.Item("Order_NO")
                    unappliedLine.OrderLineNumber = dataRow.Item("order_line_no")
                    unappliedLine.LineStatusCode = dataRow.Item("line_status_code")
                    unappliedLine.Description = dataRow.Item("DESCRIPTION")
                    If amountToTransfer < dataRow.Item("ACTUAL_Balance_Amount") Then
                        unappliedLine.AvailableAmount = amountToTransfer
                    Else
                        unappliedLine.AvailableAmount = dataRow.Item("ACTUAL_Balance_Amount")
                    End If
                    unappliedLine.OrderOrReceiptDate = dataRow.Item("FT_ORDER_DATE")
                    unappliedLine.Subsystem = dataRow.Item("Subsystem")
                    unappliedLine.ShipMasterCustomerID = dataRow.Item("Ship_Master_Customer_ID")
                    unappliedLine.ShipSubCustomerID = dataRow.Item("Ship_Sub_Customer_ID")
                    unappliedLine.ShiptoCustomer = dataRow.Item("SHIP_LABEL_NAME")
                    unappliedLine.ActualXRate = dataRow.Item("XRATE")
                    indexCount += 1
                End If
                dataRow = Nothing
            Next
            objSimpleRequest = Nothing
        End Sub

        ''' <summary>
        ''' Sends the request through App.GetData and unpacks the result into a DataSet.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
            Dim customerRs As DataSet = Nothing
            Dim reqData As CALNENIX.DataAccess.RequestSet = Nothing
            Dim resultData As CALNENIX.Interfaces.IResultSet = Nothing
            customerRs = Nothing
            reqData = New CALNENIX.DataAccess.RequestSet
            resultData = App.GetData(pSelectRequest)
            customerRs = resultData.Unpack
            If Not reqData Is Nothing Then
                reqData.Clear()
                reqData = Nothing
            End If
            Return customerRs
        End Function

        Private Function CreateQuearyForList() As String
            Dim sbQuery As New StringBuilder
            With sbQuery
                .Append(" Select  ")
                .Append(" (CASE CBV.ORDER_LINE_NO WHEN 0 THEN FT.TXN_DATE ELSE OD.ORDER_DATE  END) FT_ORDER_DATE, ")
                .Append(" CBV.ORDER_NO,  ")
                .Append(" CBV.ORDER_LINE_NO,  ")
                .Append("  (CASE CBV.ORDER_LINE_NO WHEN 0 THEN '' ELSE OD.LINE_STATUS_CODE  END) LINE_STATUS_CODE,  ")
                .Append(" (CASE CBV.ORDER_LINE_NO WHEN 0 THEN 'Receipt No. ' + cast(receipt_no as varchar) ELSE OD.DESCRIPTION  END) DESCRIPTION,  ")
                ' Returned as a positive figure, so Fill can compare it directly with its positive
                ' net credit.
                .Append(" ABS(CBV.ACTUAL_BALANCE_AMOUNT) AS ACTUAL_BALANCE_AMOUNT,  ")
                .Append(" (CASE CBV.ORDER_LINE_NO WHEN 0 THEN 'True' ELSE 'False' END) AS UAR,  ")
                .Append(" (CASE CBV.ORDER_LINE_NO WHEN 0 THEN 'UAR' ELSE CBV.SUBSYSTEM END) AS Subsystem,  ")
                .Append(" CBV.SHIP_MASTER_CUSTOMER_ID,  ")
                .Append(" CBV.SHIP_SUB_CUSTOMER_ID, ")
                .Append(" CBV.SHIP_LABEL_NAME, ")
                .Append(" CBV.XRATE")
                .Append(" from  ")
                .Append(" far_balance_vw CBV (NOLOCK) Left OUTER JOIN ORDER_DETAIL OD (NOLOCK)  ")
                .Append(" ON CBV.ORDER_NO = OD.ORDER_NO and CBV.ORDER_LINE_NO = OD.ORDER_LINE_NO  ")
                .Append(" LEFT OUTER JOIN FAR_TXN FT (NOLOCK) ")
                .Append(" ON (CBV.ORDER_NO = FT.ORDER_NO AND CBV.ORDER_LINE_NO = FT.ORDER_LINE_NO AND FT.SUBSYSTEM = 'UAR' AND FT.BASE_AMOUNT < 0 and POSTED_FLAG = 'Y' )  ")
                .Append(" LEFT OUTER JOIN APP_CODE AC (NOLOCK) ON (AC.TYPE = 'LINE_STATUS' and OD.LINE_STATUS_CODE = AC.CODE AND OD.SUBSYSTEM = AC.SUBSYSTEM)  ")
                .Append(" where CBV.BILL_MASTER_CUSTOMER_ID = '")
                .Append(Replace(_BillMasterCustomerID, "'", "''"))
                .Append("' AND CBV.BILL_SUB_CUSTOMER_ID =   ")
                .Append(_BillSubCustomerID)
                .Append(" AND (CBV.ORG_ID = '")
                .Append(Replace(_OrderMasterTo.OrganizationId, "'", "''"))
                .Append("' OR CBV.ORG_ID IS NULL)  ")
                .Append(" AND (CBV.ORG_UNIT_ID = '")
                .Append(Replace(_OrderMasterTo.OrganizationUnitId, "'", "''"))
                .Append("' OR CBV.ORG_UNIT_ID IS NULL) AND  ")
                .Append(" CBV.ACTUAL_CURRENCY_CODE  =  '")
                .Append(Replace(_OrderMasterTo.CurrencyCodeString, "'", "''"))
                .Append("' AND ACTUAL_BALANCE_AMOUNT < 0  ")
                .Append(" ORDER BY FT_ORDER_DATE  ")
            End With
            Return sbQuery.ToString()
        End Function

        ''' <summary>
        ''' Returns the issue already stored under this key for the target order, or a new one that
        ''' callers must add themselves.
        ''' </summary>
        Private Function GetCustomerCreditsIssue(Key As String) As CustomerCreditsTransferIssues
            Dim issueExists As Boolean
            Dim propertyIssueKey As String = CustomerCreditsTransferIssues.GetKey(_OrderMasterTo, Key)
            Dim issue As CustomerCreditsTransferIssues
            If _OrderMasterTo.ValidationIssues.Contains(propertyIssueKey) Then
                issue = _OrderMasterTo.ValidationIssues(propertyIssueKey)
                issueExists = True
            Else
                issue = New CustomerCreditsTransferIssues(_OrderMasterTo, Key)
            End If
            Return issue
        End Function

        ''' <summary>
        ''' Only the organisation context is set here. Fill must run before the list holds data or a
        ''' target order.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub
        Public ReadOnly Property BusinessContext As BusinessContext Implements ICustomerUnappliedReceiptsAndCreditsList.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property


        ''' <summary>
        ''' Sums the line's transactions in base or actual currency, depending on the mode, and
        ''' excludes type "9" only when ApplyCreditsDeferredAmount is True. A line with no
        ''' transactions gives 0. Callers treat a positive result as an outstanding balance.
        ''' </summary>
        Public Function GetLineBalanceAmountInclDefTransactions(CurrencyDisplayMode As CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay,
                                                           detail As CALNENIX.API.OrderInfo.IOrderDetail) As Decimal
            For Each transaction As IARTransaction In detail.OrderTransactions
                '---Universal AR does override the base calculation with transaction level calculation
                If ApplyCreditsDeferredAmount Then
                    If Not Utilities.StringsEqual(transaction.TransactionTypeCodeString, "9") Then
                        If CurrencyDisplayMode = CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                            GetLineBalanceAmountInclDefTransactions += transaction.BaseAmount
                        Else
                            GetLineBalanceAmountInclDefTransactions += transaction.ActualAmount
                        End If
                    End If
                Else
                    If CurrencyDisplayMode = CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                        GetLineBalanceAmountInclDefTransactions += transaction.BaseAmount
                    Else
                        GetLineBalanceAmountInclDefTransactions += transaction.ActualAmount
                    End If
                End If
            Next
        End Function

        ''' <summary>
        ''' Adds only lines with a positive balance, so credits on other lines do not reduce it.
        ''' Example: lines of 100, -30 and 50 give 150, not 120.
        ''' </summary>
        Public Function GetOrderBalanceFromLinesHavingBalance(orderMaster As CALNENIX.API.OrderInfo.IOrderMaster) As Decimal
            Dim lineTotal As Decimal = 0
            Dim orderTotal As Decimal = 0
            Dim tempOrderTotal As Decimal = 0
            For Each detail As CALNENIX.API.OrderInfo.IOrderDetail In orderMaster.Details
                lineTotal = GetLineBalanceAmountInclDefTransactions(orderMaster.AmountDisplayMode, detail)
                If lineTotal > 0 Then
                    orderTotal = orderTotal + lineTotal
                End If
            Next
            GetOrderBalanceFromLinesHavingBalance = orderTotal
        End Function


        ''' <summary>
        ''' The setter leaves the flag unchanged. Before the first read, a set value is replaced on
        ''' the next get. After that, the cached value changes only through the setter, so Selected
        ''' flags changed directly on items are not reflected.
        ''' </summary>
        Public Property TotalAmountSelected As Decimal Implements ICustomerUnappliedReceiptsAndCreditsList.TotalAmountSelected
            Get
                If Not _IsTotalAmountSelectedCalculated Then
                    ' We need to compute the total amount selected when the flag has not been set.
                    _TotalAmountSelected = 0.0
                    For i As Integer = 0 To Count - 1
                        If Me.Item(i).Selected Then
                            _TotalAmountSelected += Me.Item(i).AvailableAmount
                        End If
                    Next

                    ' Mark the total so we don't compute it again.
                    _IsTotalAmountSelectedCalculated = True
                End If
                ' Either the total has been calculated, return the calculated value.
                Return _TotalAmountSelected
            End Get
            Set(value As Decimal)
                _TotalAmountSelected = value
            End Set
        End Property

        ''' <summary>
        ''' Cached in the same way as TotalAmountSelected. After the first read it changes only
        ''' through SetSelected and SetUnSelected.
        ''' </summary>
        Public Property NumberOfLinesSelected As Integer Implements ICustomerUnappliedReceiptsAndCreditsList.NumberOfLinesSelected
            Get
                If Not _IsNumberOfLinesSelectedComputed Then
                    ' We need to compute the number of lines selected when the flag has not been set.
                    _NumberOfLinesSelected = 0
                    For i As Integer = 0 To Count - 1
                        If Me.Item(i).Selected Then
                            _NumberOfLinesSelected += 1
                        End If
                    Next

                    ' Mark the total so we don't compute it again.
                    _IsNumberOfLinesSelectedComputed = True
                End If
                ' Either the total has been calculated, return the calculated value.
                Return _NumberOfLinesSelected

            End Get
            Set(value As Integer)
                _NumberOfLinesSelected = value
            End Set
        End Property

        Public Property ReceiptAmountToBeTransferred As Decimal Implements ICustomerUnappliedReceiptsAndCreditsList.ReceiptAmountToBeTransferred
            Get
                Return _ReceiptAmountToBeTransferred
            End Get
            Set(value As Decimal)
                _ReceiptAmountToBeTransferred = value
            End Set
        End Property

        ''' <summary>
        ''' Affects line balances only. GetReceiptAmountForThisOrderLine always leaves out type "9"
        ''' whatever this flag holds.
        ''' </summary>
        Public Property ApplyCreditsDeferredAmount As Boolean Implements ICustomerUnappliedReceiptsAndCreditsList.ApplyCreditsDeferredAmount
            Get
                Return _ApplyCreditsDeferredAmount
            End Get
            Set(value As Boolean)
                _ApplyCreditsDeferredAmount = value
            End Set
        End Property
    End Class
End Namespace
