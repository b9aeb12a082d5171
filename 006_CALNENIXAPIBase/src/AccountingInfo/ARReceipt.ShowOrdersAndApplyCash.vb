Option Explicit On
Option Strict On
Option Infer Off

Imports CALNENIX.API.AccountingInfo
Imports IARReceipt = CALNENIX.API.AccountingInfo.IARReceipt
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace AccountingInfo
    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

#Region "Fields"

#End Region

#Region "Methods"
        ''' <summary>
        ''' Used to show an order as being paid with a particular Receipt. 
        ''' </summary>
        ''' <param name="OrderNumber"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ShowOrder(OrderNumber As String) As Boolean

            ' Loads the order's payable lines into new receipt details and sets bill-to, currency
            ' and totals. In LCK001 existing transactions are kept, since the bill-to customer is
            ' set by the caller there.
            If Transactions.Count > 0 AndAlso Not StringsEqual(Application.ToUpper, "LCK001") Then
                Transactions.ClearAll()
            End If

            'The Use of the FAR003 to make the Payment  of the Bill To Customer to pay all the open orders. So removing the Filter when AR Manager is in LCK001 Receipt class , BillMasterCustID and BillCustIDType properties will be set from the AR Manager through form Funcation.

            With Transactions
                Dim OrderBalanceViewList As IOrderBalanceViewList
                Dim OrderBalanceView As IOrderBalanceView
                Dim ActualOrderBalance As Decimal
                Dim _OrderMasterList As IOrderMasters = Nothing
                Dim OrderDetail As IOrderDetail
                Dim OrderBalanceDetail As IOrderBalanceView

                OrderBalanceViewList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
                With OrderBalanceViewList
                    .Filter.Add("OrganizationId", BusinessContext.OrgId)
                    .Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
                    .Filter.Add("OrderNumber", OrderNumber)
                    .Filter.Add("AllowPaymentFlag", "Y")
                    ' This sort fixes the order the lines are added in and which row is first for
                    ' bill-to and currency below.
                    .SortProperties.Add("PayPriority", SortDirection.Ascending)
                    .SortProperties.Add("OrderLineNumber", SortDirection.Ascending)
                    .Fill()
                End With

                If OrderBalanceViewList Is Nothing Then
                    Return False
                End If

                ' Set on every load here; ApplyCash resets it from its own argument.
                _IsOverPaymentProcessing = True

                If OrderBalanceViewList.Count = 0 Then
                    '5.11.4 Day of business day 
                    'The receipt is being entered to pay an order that has been posted to AR already, 
                    'but in AR Manager (Post Order in Current Day) 
                    'therefore it is successfully posted - directly to the AR Open  Item Cache which serves as order balance instead of OrderBalanceViewList

                    OrderIsNotCurrentlyOpen.Assert((OrderBalanceViewList.Count = 0), Me)

                    OrderIsNotCurrentlyOpen.Assert(False, Me)
                    'Not a current open order - get order balance from orderdetails so we can compute remaining balance of available lines
                    _OrderMasterList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                    ' Fallback when no payable balance rows exist: the lines come from the order's
                    ' own details.
                    _OrderMasterList.Fill(OrderNumber)
                    If _OrderMasterList.Count = 0 Then Return False
                    If _OrderMasterList.Count > 0 Then

                        BillMasterCustomerId = _OrderMasterList.Item(0).BillMasterCustomerId
                        BillSubCustomerId = _OrderMasterList.Item(0).BillSubCustomerId
                        ' The bill-to is always taken; the payer is filled from it only when none
                        ' is set yet.
                        If MasterCustomerId = "" Then
                            MasterCustomerId = _OrderMasterList.Item(0).BillMasterCustomerId
                            SubCustomerId = _OrderMasterList.Item(0).BillSubCustomerId

                        End If

                    End If
                Else

                    For Each OrderBalanceView In OrderBalanceViewList
                        If OrderBalanceView.CurrencyCodeString = CurrencyCode Then
                            ' Summed in receipt currency; other-currency lines convert their base
                            ' balance, e.g. 80.00 base at an Xrate of 1.10 adds 88.00. The sum
                            ' only decides whether the order is reported as not open.
                            ActualOrderBalance = ActualOrderBalance + OrderBalanceView.ActualBalanceAmount
                        Else
                            ActualOrderBalance = ActualOrderBalance + OrderBalanceView.BaseBalanceAmount * (Xrate)
                        End If
                    Next
                    'If there is no orderbalance due for this order, then we need to show the status of another tab.
                    'Still need to lookup order balance from orderdetails so we can compute remaining balance of
                    'available lines
                    If ActualOrderBalance <= Decimal.Zero Then
                        'Assert for OrderIsNotCurrentlyOpen 
                        OrderIsNotCurrentlyOpen.Assert(True, Me)
                        OrderIsNotCurrentlyOpen.Assert(False, Me)
                    End If

                    ' All rows are read as sharing one bill-to; the first row by pay priority
                    ' decides.
                    BillMasterCustomerId = OrderBalanceViewList.Item(0).BillMasterCustomerId
                    BillSubCustomerId = OrderBalanceViewList.Item(0).BillSubCustomerId
                    If MasterCustomerId = "" Then
                        MasterCustomerId = OrderBalanceViewList.Item(0).BillMasterCustomerId
                        SubCustomerId = OrderBalanceViewList.Item(0).BillSubCustomerId
                    End If
                End If

                ' Each load replaces any earlier receipt details.
                _IReceiptDetails = New ReceiptDetails(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)
                If OrderBalanceViewList.Count = 0 Then

                    DefaultReceiptCurrencyCode(_OrderMasterList.Item(0).CurrencyCodeString)

                    For Each OrderDetail In _OrderMasterList.Item(0).Details
                        ' Lines of type PK are never added to the receipt.
                        If OrderDetail.LineTypeCodeString <> "PK" Then
                            AddOrderLineToPayWithReceipt_OB(OrderDetail)
                        End If
                    Next
                Else
                    DefaultReceiptCurrencyCode(OrderBalanceViewList.Item(0).CurrencyCodeString)

                    For Each OrderBalanceDetail In OrderBalanceViewList
                        If OrderBalanceDetail.LineTypeCodeString <> "PK" Then
                            AddOrderLineToPayWithReceipt_OB(OrderBalanceDetail)
                        End If
                    Next

                End If

                ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount(), CurrencyCode)
                ' Unapplied is the billed total less the deposit, floored at zero: 120.00 billed
                ' with 150.00 deposited gives 0, not -30.00.
                UnappliedAmount = Currency.Round(ReceiptDetails.TotalBilledAmount() - ActualDepositAmount, CurrencyCode)

                If UnappliedAmount < 0 Then
                    UnappliedAmount = 0

                End If
            End With

            Return True
        End Function

        ''' <summary>
        ''' Used to show an order as being paid by a particular Receipt. 
        ''' </summary>
        ''' <param name="OrderMaster"></param>
        ''' <param name="RefreshTxns"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ShowOpenOrder(OrderMaster As IOrderMaster, RefreshTxns As Boolean) As Boolean
            ' Includes zero-dollar lines by default, unlike ShowOpenOrders().
            Return ShowOpenOrder(OrderMaster, RefreshTxns, True)
        End Function
        ''' <summary>
        ''' Used to generate the Open Orders having the Order Balance for the Requested Order Number
        ''' </summary>
        ''' <param name="OrderNumber"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ShowOpenOrder(OrderNumber As String) As Boolean
            Dim _OrderMaster As API.OrderInfo.IOrderMaster
            Dim _OrderMasters As API.OrderInfo.IOrderMasters = Nothing

            _OrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), API.OrderInfo.IOrderMasters)
            _OrderMasters.Fill(OrderNumber)
            ' When no order has this number the function falls through and returns False, its
            ' default value.
            If _OrderMasters.Count > 0 Then
                _OrderMaster = _OrderMasters(0)
                Return ShowOpenOrder(_OrderMaster, False)
            End If
        End Function

        ''' <summary>
        ''' Used to generate the web order list and place in Order Collection. 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>

        Public Overloads Overrides Function ShowOpenOrder(OrderMaster As IOrderMaster, RefreshTxns As Boolean, ShowZeroDollorLines As Boolean) As Boolean
            ' An unsaved order has no balances to pay.
            If OrderMaster Is Nothing OrElse OrderMaster.IsNewObjectFlag Then
                Return False
            End If
            If RefreshTxns Then
                OrderMaster.Transactions.Fill(False, True, False)
                OrderMaster.TransactionDetails.Fill(False, True, False)
            End If

            If Transactions.Count > 0 AndAlso (Application.ToUpper <> "LCK001") Then Transactions.ClearAll()

            ' A PO reference already on the receipt is never overwritten.
            If OrderMaster.PONumber.Length > 0 AndAlso POReference.Length = 0 Then
                POReference = OrderMaster.PONumber
            End If


            Dim OrderBalanceViewList As API.OrderInfo.IOrderBalanceViewList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), API.OrderInfo.IOrderBalanceViewList)
            Dim ActualOrderBalance As Decimal
            Dim OrderBalanceView As API.OrderInfo.IOrderBalanceView
            Dim OrderBalanceDetail As API.OrderInfo.IOrderBalanceView
            Dim OrderDetail As IOrderDetail

            With OrderBalanceViewList

                .Filter.Add("OrganizationId", BusinessContext.OrgId)
                .Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
                .Filter.Add("OrderNumber", OrderMaster.OrderNumber)

                If Not ShowZeroDollorLines Then
                    ' Raw column condition: keeps lines with a positive base balance or a negative
                    ' deferred amount.
                    .Filter.Add(New FilterItem("BASE_BALANCE_AMOUNT > 0 OR BASE_DEFERRED_AMOUNT < 0 "))
                End If

                .Filter.Add("AllowPaymentFlag", "Y")
                .SortProperties.Add("PayPriority", SortDirection.Ascending)
                .SortProperties.Add("OrderLineNumber", SortDirection.Ascending)

                .Fill()
            End With

            If OrderBalanceViewList Is Nothing Then
                Return False
            End If
            If OrderBalanceViewList.Count = 0 Then
                '5.11.4 Day of business day 
                'The receipt is being entered to pay an order that has been posted to AR already, 
                'but in AR Manager (Post Order in Current Day) 
                'therefore it is successfully posted - directly to the AR Open  Item Cache which serves as order balance instead of OrderBalanceViewList


                OrderIsNotCurrentlyOpen.Assert((OrderBalanceViewList.Count = 0), Me)
                OrderIsNotCurrentlyOpen.Assert(False, Me)

                BillMasterCustomerId = OrderMaster.BillMasterCustomerId
                BillSubCustomerId = OrderMaster.BillSubCustomerId
                If MasterCustomerId = "" Then
                    MasterCustomerId = OrderMaster.BillMasterCustomerId
                    SubCustomerId = OrderMaster.BillSubCustomerId
                End If
            Else

                For Each OrderBalanceView In OrderBalanceViewList
                    If OrderBalanceView.CurrencyCodeString = CurrencyCode Then
                        ActualOrderBalance = ActualOrderBalance + OrderBalanceView.ActualBalanceAmount
                    Else
                        ActualOrderBalance = ActualOrderBalance + OrderBalanceView.BaseBalanceAmount * (Xrate)
                    End If
                Next
                ' Rounded before the test, so a remainder below the currency's smallest unit
                ' counts as nothing due.
                ActualOrderBalance = Currency.Round(ActualOrderBalance, CurrencyCode)

                If ActualOrderBalance <= Decimal.Zero Then
                    'Assert for OrderIsNotCurrentlyOpen 
                    OrderIsNotCurrentlyOpen.Assert(True, Me)

                    OrderIsNotCurrentlyOpen.Assert(False, Me)

                End If

                BillMasterCustomerId = OrderBalanceViewList.Item(0).BillMasterCustomerId
                BillSubCustomerId = OrderBalanceViewList.Item(0).BillSubCustomerId
                If MasterCustomerId = "" Then
                    MasterCustomerId = OrderBalanceViewList.Item(0).BillMasterCustomerId
                    SubCustomerId = OrderBalanceViewList.Item(0).BillSubCustomerId
                End If

            End If

            _IReceiptDetails = New ReceiptDetails(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)

            If OrderBalanceViewList.Count <> 0 Then
                DefaultReceiptCurrencyCode(OrderBalanceViewList.Item(0).CurrencyCodeString)

                For Each OrderBalanceDetail In OrderBalanceViewList
                    If OrderBalanceDetail.LineTypeCodeString <> "PK" Then
                        AddOrderLineToPayWithReceipt_OB(OrderBalanceDetail)
                    End If
                Next
            Else
                ' With no balance rows, order detail lines are loaded only when zero-dollar lines
                ' are wanted; otherwise the receipt gets no lines.
                If ShowZeroDollorLines Then

                    DefaultReceiptCurrencyCode(OrderMaster.CurrencyCodeString)

                    For Each OrderDetail In OrderMaster.Details
                        If OrderDetail.LineTypeCodeString <> "PK" Then
                            AddOrderLineToPayWithReceipt_OB(OrderDetail)
                        End If
                    Next

                End If
            End If

            ' Use this formula which is similar to open Order based logic to compute unapplied

            If Application.ToUpper = "ORD001" Then
                ' In ORD001 the totals come from the order balance rather than from the loaded
                ' lines; no positive balance gives zeros.
                If OrderMaster.OrderBalance <= 0 Then
                    ActualAmount = 0
                    UnappliedAmount = 0
                ElseIf CurrencyCode = OrderMaster.CurrencyCodeString Then
                    ActualAmount = Currency.Round(OrderMaster.OrderBalance, CurrencyCode)
                    UnappliedAmount = Currency.Round(OrderMaster.OrderBalance - ActualDepositAmount, CurrencyCode)
                Else
                    ' The display mode is in receipt currency only while ActualAmount is read,
                    ' then set back to order currency; the unapplied amount is taken from
                    ' ActualAmount, in receipt currency.
                    OrderMaster.AmountDisplayMode = CurrencyToDisplay.ReceiptCurrency

                    ActualAmount = Currency.Round(OrderMaster.OrderBalance * Xrate, CurrencyCode)

                    OrderMaster.AmountDisplayMode = CurrencyToDisplay.OrderCurrency
                    UnappliedAmount = Currency.Round(ActualAmount - ActualDepositAmount, CurrencyCode)
                End If
            Else
                ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount(), CurrencyCode)
                UnappliedAmount = Currency.Round(ReceiptDetails.TotalBilledAmount() - ActualDepositAmount, CurrencyCode)
            End If

            If UnappliedAmount < 0 Then
                UnappliedAmount = 0

            End If

            Return True
        End Function

        ''' <summary>
        ''' Used to generate the Open Orders having the Order Balance for the Requested Order Number
        ''' </summary>
        ''' <param name="OrderNumber"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overloads Overrides Function ShowOpenOrder(OrderNumber As String, ShowZeroDollorLines As Boolean) As Boolean

            Dim _OrderMaster As API.OrderInfo.IOrderMaster
            Dim _OrderMasters As API.OrderInfo.IOrderMasters = Nothing

            _OrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), API.OrderInfo.IOrderMasters)
            _OrderMasters.Fill(OrderNumber)
            If _OrderMasters.Count > 0 Then
                _OrderMaster = _OrderMasters(0)

                ' Falls through to the default False when the order is not found.
                Return ShowOpenOrder(_OrderMaster, False, ShowZeroDollorLines)
            End If
        End Function


        ''' <summary>
        ''' Used to generate the Open Orders having the Order Balance for the Requested Invoice Number
        ''' </summary>
        ''' <param name="InvoiceNumber"></param>
        ''' <remarks></remarks>
        Public Overrides Function ShowOpenOrderByInvoice(InvoiceNumber As String) As Boolean

            Dim _OrderMasters As IOrderMasters = Nothing

            ' Cleared in every application, LCK001 included.
            If Transactions.Count > 0 Then Transactions.ClearAll()

            With Transactions
                Dim OrderBalanceViewList As IOrderBalanceViewList
                OrderBalanceViewList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)

                Dim OrderBalanceView As IOrderBalanceView

                With OrderBalanceViewList
                    .Filter.Add("OrganizationId", BusinessContext.OrgId)
                    .Filter.Add("OrganizationUnitId", BusinessContext.OrgUnitId)
                    .Filter.Add("InvoiceNumber", InvoiceNumber)
                    ' Only lines with a positive base balance are taken.
                    .Filter.Add("BaseBalanceAmount", QueryOperatorEnum.GreaterThan, CStr(0))
                    .Filter.Add("AllowPaymentFlag", "Y")
                    .SortProperties.Add("PayPriority", SortDirection.Ascending)
                    .SortProperties.Add("OrderLineNumber", SortDirection.Ascending)
                    .Fill()


                    If OrderBalanceViewList Is Nothing OrElse OrderBalanceViewList.Count = 0 Then
                        Return False
                    End If


                    ' _OrderMasters is always Nothing here, so only an empty PO reference gates
                    ' the lookup; the PO comes from the order of the first line.
                    If POReference.Length = 0 AndAlso _OrderMasters Is Nothing Then
                        _OrderMasters = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), API.OrderInfo.IOrderMasters)
                        _OrderMasters.Fill(OrderBalanceViewList.Item(0).OrderNumber)

                        If _OrderMasters.Count > 0 AndAlso _OrderMasters.Item(0).PONumber.Length > 0 AndAlso POReference.Length = 0 Then
                            POReference = _OrderMasters.Item(0).PONumber
                        End If
                    End If

                    ' Unlike the other loaders, DefaultReceiptCurrencyCode is not called, so the
                    ' receipt keeps its current currency code.
                    _IReceiptDetails = New CALNENIX.API.Base.AccountingInfo.ReceiptDetails(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)

                    For Each OrderBalanceDetail As IOrderBalanceView In OrderBalanceViewList
                        If OrderBalanceDetail.LineTypeCodeString <> "PK" Then
                            AddOrderLineToPayWithReceipt_OB(OrderBalanceDetail)
                        End If
                    Next

                    ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount(), CurrencyCode)
                    UnappliedAmount = Currency.Round(ReceiptDetails.TotalBilledAmount() - ActualDepositAmount, CurrencyCode)

                    If UnappliedAmount < 0 Then
                        UnappliedAmount = 0
                    End If

                End With
            End With

            Return True

        End Function

        ''' <summary>
        '''  Sets up the Pay With Receipt property. Nothing is saved at this point.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides Function ShowOpenOrders(ShowZeroDollorOrderLines As Boolean) As Boolean

            If Transactions.Count > 0 Then Transactions.ClearAll()
            Dim OrderBalanceViewList As IOrderBalanceViewList
            Dim OrderBalanceDetail As IOrderBalanceView

            With Transactions

                OrderBalanceViewList = CurrentOpenOrderBalance(ShowZeroDollorOrderLines)

                ' With no lines, the transactions are already cleared but the earlier receipt
                ' details are kept.
                If OrderBalanceViewList.Count = 0 Then
                    Return False
                Else

                    'PBI default action - should always create new ReceiptDetails()
                    _IReceiptDetails = New ReceiptDetails(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)

                    DefaultReceiptCurrencyCode(OrderBalanceViewList.Item(0).CurrencyCodeString)

                    For Each OrderBalanceDetail In OrderBalanceViewList

                        If OrderBalanceDetail.LineTypeCodeString <> "PK" Then
                            AddOrderLineToPayWithReceipt_OB(OrderBalanceDetail)

                        End If
                    Next
                    ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount(), CurrencyCode)
                    UnappliedAmount = Currency.Round(ReceiptDetails.TotalBilledAmount() - ActualDepositAmount, CurrencyCode)

                    If UnappliedAmount < 0 Then
                        UnappliedAmount = 0
                    End If

                End If

            End With

            Return True

        End Function

        Public Overrides Function ShowOpenOrders() As Boolean

            ' Leaves out zero-dollar lines by default.
            Return ShowOpenOrders(False)

        End Function


        ''' <summary>
        ''' Clears positive receipt amounts on the targeted details, spreads Amount over them pass
        ''' by pass, and returns what could not be applied.
        ''' </summary>
        Public Overrides Function ApplyCash(Amount As Decimal, Optional pOrderNumber As String = Nothing, Optional pOrderLineNumber As Integer = 0, Optional ProcessOverPayment As Boolean = False) As Decimal
            Dim NewBalanceAmount As Decimal ' Domestic Currency .ignore the parameter amount
            Dim NewActualAmount As Decimal 'ActualCurrency ignore the parameter amount
            Dim NewDeferredBaseAmount As Decimal 'Domestic Currency
            Dim NewDeferredActualAmount As Decimal 'Actual Currency
            Dim OrderBalanceDetail As API.OrderInfo.IOrderBalanceView = Nothing
            Dim ReceiptDetailLoop As IReceiptDetail
            Dim ListDic As Specialized.ListDictionary
            Dim firstTimeFlag As Boolean
            Dim ARTransaction As IARTransaction
            Dim ApplyAmountToFNDCash As Decimal = Amount
            ARTransaction = Nothing

            'These are the values needed to be set to reverse cash line
            Dim Txn_BaseAmount As Decimal = 0
            Dim Txn_ActualAmount As Decimal = 0
            Dim OrderNumber As String = String.Empty
            Dim OrderLineNumber As Integer = 0
            Dim funcCalls As Integer = 1
            Dim currFuncCall As Integer

            ' Stored for the rest of the receipt; the four passes run only for overpayment
            ' processing.
            If ProcessOverPayment Then
                'set the flag to indicate process over payment from ar manager
                _IsOverPaymentProcessing = True
                funcCalls = 4
            Else
                _IsOverPaymentProcessing = False
            End If

            ' For details with a product set, finds a transaction on the same order line with a
            ' different product and keeps its negated amounts for the cash-split case below. Each
            ' match overwrites the last, so only the last one survives. Long.MinValue is treated
            ' as no product.
            For Each reciptDetailVar As IReceiptDetail In ReceiptDetails
                If reciptDetailVar.ProductId <> Long.MinValue Then
                    ARTransaction = Nothing
                    ListDic = Nothing
                    ListDic = New Specialized.ListDictionary
                    ListDic.Add("OrderNumber", reciptDetailVar.OrderNumber)
                    ListDic.Add("OrderLineNumber", reciptDetailVar.OrderLineNumber)
                    ARTransaction = CType(Me.Transactions.FindObject(ListDic), IARTransaction)
                    If (ARTransaction IsNot Nothing AndAlso ARTransaction.ProductId <> reciptDetailVar.ProductId) Then
                        OrderNumber = reciptDetailVar.OrderNumber
                        OrderLineNumber = reciptDetailVar.OrderLineNumber
                        Txn_BaseAmount = ARTransaction.BaseAmount * -1
                        Txn_ActualAmount = ARTransaction.ActualAmount * -1
                    End If
                End If

                ' Without an order number, a line number matches that line number on every order
                ' in the receipt.
                If String.IsNullOrEmpty(pOrderNumber) Then
                    If pOrderLineNumber = 0 OrElse pOrderLineNumber > 0 AndAlso reciptDetailVar.OrderLineNumber = pOrderLineNumber Then
                        ''Reset the Receipt Amount in the ReceiptDetail
                        If reciptDetailVar.ReceiptAmount > 0 Then
                            ' Only positive amounts are cleared; zero or negative receipt amounts
                            ' stay as they are.
                            reciptDetailVar.ReceiptAmount = 0
                        End If
                    End If
                Else
                    If StringsEqual(pOrderNumber, reciptDetailVar.OrderNumber) AndAlso (pOrderLineNumber = 0 OrElse pOrderLineNumber > 0 AndAlso reciptDetailVar.OrderLineNumber = pOrderLineNumber) Then
                        ''Reset the Receipt Amount in the ReceiptDetail
                        If reciptDetailVar.ReceiptAmount > 0 Then
                            reciptDetailVar.ReceiptAmount = 0
                        End If
                    End If
                End If
            Next


            ' Pass 1 applies against each line's open balance, pass 2 against its deferred amount,
            ' pass 3 reverses write-offs when WriteOffExists, and pass 4 places any overpayment.
            ' Without ProcessOverPayment only pass 1 runs.
            For currFuncCall = 1 To funcCalls
                If Amount = Decimal.Zero Then Exit For
                For Each reciptDetailLoopVar As IReceiptDetail In ReceiptDetails

                    If Amount = 0 Then Exit For

                    ' AndAlso binds tighter than OrElse, so this reads as (no order and no line
                    ' given) OrElse (order given and matching this detail, with no line given or
                    ' a matching line).
                    If pOrderNumber Is Nothing AndAlso pOrderLineNumber = 0 OrElse (pOrderNumber IsNot Nothing AndAlso pOrderNumber = reciptDetailLoopVar.OrderNumber AndAlso (pOrderLineNumber = 0 OrElse pOrderLineNumber > 0 AndAlso pOrderLineNumber = reciptDetailLoopVar.OrderLineNumber)) Then
                        ReceiptDetailLoop = reciptDetailLoopVar

                        ''Line WriteOff Order Balanace Amount = 0 ; Deferred Base Amount < 0
                        GetWriteOffAmountsForOrder(reciptDetailLoopVar.OrderNumber)
                        ' Cleared for each detail so a row found for an earlier detail is never
                        ' reused.
                        OrderBalanceDetail = Nothing
                        If Not IsCurrentOrderExistsforBillCustomer Then
                            Dim orderBalanceList As IOrderBalanceViewList = OrderBalanceListForOrderLine(reciptDetailLoopVar.OrderNumber, reciptDetailLoopVar.OrderLineNumber)
                            ' No balance row for this line ends the whole call: later details and
                            ' passes get nothing, and neither the FND cash step nor the card
                            ' description below runs.
                            If orderBalanceList.Count = 0 Then
                                'No OrderBalance Details return
                                Return Amount
                            ElseIf orderBalanceList.Count = 1 Then
                                OrderBalanceDetail = orderBalanceList.Item(0)
                            End If
                        Else
                            ' The cached rows are used only when exactly one matches; none or
                            ' several fall back to a fresh query.
                            If Me.CurrentOrderBalanceList(reciptDetailLoopVar.OrderNumber, reciptDetailLoopVar.OrderLineNumber).Count = 1 Then
                                OrderBalanceDetail = Me.CurrentOrderBalanceList(reciptDetailLoopVar.OrderNumber, reciptDetailLoopVar.OrderLineNumber).Item(0)
                            End If
                            If OrderBalanceDetail Is Nothing Then
                                Dim orderBalanceList As IOrderBalanceViewList = OrderBalanceListForOrderLine(reciptDetailLoopVar.OrderNumber, reciptDetailLoopVar.OrderLineNumber)
                                If orderBalanceList.Count = 0 Then
                                    'No OrderBalance Details return
                                    Return Amount
                                ElseIf orderBalanceList.Count = 1 Then
                                    OrderBalanceDetail = orderBalanceList.Item(0)
                                End If
                            End If
                        End If

                        ' Reached when the query returned more than one row; like an empty result
                        ' it ends the call with the amount unapplied.
                        If OrderBalanceDetail Is Nothing Then
                            Return Amount
                        Else

                            'UPDATE CONDITION- 1 Change to the defect 3491
                            ''check for the unpaid balance in the Farreceipt  

                            ARTransaction = Nothing
                            'Bug # 6675
                            ListDic = Nothing
                            ListDic = New Specialized.ListDictionary
                            ListDic.Add("OrderNumber", reciptDetailLoopVar.OrderNumber)
                            ListDic.Add("OrderLineNumber", reciptDetailLoopVar.OrderLineNumber)
                            ARTransaction = CType(Me.Transactions.FindObject(ListDic), IARTransaction)

                            ' Cash-splitting case: the line already carries a type "1" transaction
                            ' for another product, found by the first loop. Only the order line
                            ' recorded last in that loop can match, and only when its reversed
                            ' amount is positive. The detail is then tied to that transaction and
                            ' its receipt, billed at the reversed amount with zero balance, and
                            ' pass 1 offers that reversed amount.
                            If ARTransaction IsNot Nothing AndAlso ARTransaction.ProductId <> OrderBalanceDetail.ProductId AndAlso StringsEqual(ARTransaction.TransactionTypeCodeString, "1") AndAlso StringsEqual(OrderNumber, ReceiptDetailLoop.OrderNumber) AndAlso OrderLineNumber = ReceiptDetailLoop.OrderLineNumber AndAlso Txn_ActualAmount > 0 Then

                                NewDeferredBaseAmount = Txn_BaseAmount
                                NewDeferredActualAmount = Txn_ActualAmount
                                'type 1 is cash
                                'MR-CR-23801 : For Cash Splitting scenario, the Receipt Detail need to be assigned with the FarReceipt Object that is referred by Transaction.
                                reciptDetailLoopVar.BalanceAmount = 0
                                reciptDetailLoopVar.BilledAmount = Txn_ActualAmount
                                reciptDetailLoopVar.FarTxn = CType(ARTransaction, BusinessObject)
                                reciptDetailLoopVar.FarReceipt = CType(ARTransaction.ParentObject, BusinessObject)
                                reciptDetailLoopVar.InvoiceNumber = ARTransaction.InvoiceNumber
                                reciptDetailLoopVar.FarTxnNumber = CType(ARTransaction.ARTransactionNumber, Integer)
                            Else
                                ' Here NewDeferredBaseAmount and NewDeferredActualAmount take the
                                ' line's balance amounts, and NewBalanceAmount and NewActualAmount
                                ' take its deferred amounts; pass 1 uses the first pair, pass 2
                                ' the second. Base amounts are converted with Xrate for lines in
                                ' another currency, e.g. a base balance of 100.00 at an Xrate of
                                ' 1.25 offers 125.00.
                                NewDeferredBaseAmount = OrderBalanceDetail.BaseBalanceAmount * Xrate
                                NewDeferredActualAmount = OrderBalanceDetail.ActualBalanceAmount

                                NewBalanceAmount = OrderBalanceDetail.BaseDeferredAmount * Xrate
                                NewActualAmount = OrderBalanceDetail.ActualDeferredAmount
                            End If

                            ' Set at most once per call and never cleared, so once an open FND
                            ' line with a CASH transaction is seen, pass 4 sends the rest of the
                            ' amount to FND cash instead of to a line.
                            If firstTimeFlag = False AndAlso StringsEqual(OrderBalanceDetail.Subsystem, "FND", True) AndAlso ARTransaction IsNot Nothing AndAlso StringsEqual(ARTransaction.ProductInfo.ProductTypeCodeString, "CASH") AndAlso Not StringsEqual(OrderBalanceDetail.LineStatusCodeString, "C", True) Then
                                ' MR-CR-23801 :  For Cash splitting scenario, the Old Cash line should be first reciept applied firstly to Open Cash balance
                                'Turn on the flag whether signifies whether the Amount Contains old cash overpayment > 0 & <0

                                firstTimeFlag = True
                            End If

                            If Not OrderBalanceDetail Is Nothing Then
                                If currFuncCall = 1 Then
                                    If OrderBalanceDetail.CurrencyCodeString = CurrencyCode Then
                                        Amount = SetReceiptAmount(reciptDetailLoopVar, Amount, NewDeferredActualAmount, False)

                                    Else
                                        Amount = SetReceiptAmount(reciptDetailLoopVar, Amount, NewDeferredBaseAmount, False)
                                    End If
                                ElseIf currFuncCall = 2 Then
                                    If OrderBalanceDetail.CurrencyCodeString = CurrencyCode Then
                                        ' Deferred amounts can be negative, which the filter in
                                        ' ShowOpenOrder keeps in view, so the absolute value is
                                        ' offered.
                                        Amount = SetReceiptAmount(reciptDetailLoopVar, Amount, System.Math.Abs(NewActualAmount), False)
                                    Else
                                        Amount = SetReceiptAmount(reciptDetailLoopVar, Amount, System.Math.Abs(NewBalanceAmount), False)
                                    End If

                                ElseIf currFuncCall = 3 Then
                                    If WriteOffExists Then
                                        Amount = AllocateWriteOffAmountsToReverse(reciptDetailLoopVar, Amount, OrderBalanceDetail.OrderLineNumber, OrderBalanceDetail.CurrencyCodeString)
                                    End If
                                ElseIf currFuncCall = 4 Then

                                    If firstTimeFlag Then
                                        If Amount > Decimal.Zero Then
                                            'for the amount greater than zero apply originaly ordered component amount
                                            Amount = ApplyFNDCashAmount(Amount, True)
                                            If Amount > Decimal.Zero Then
                                                'for the rempaing amount, apply include fee amount component
                                                Amount = ApplyFNDCashAmount(Amount, False)
                                            End If
                                        End If
                                    Else
                                        ' Apply the remaining amount of the splited line. 
                                        reciptDetailLoopVar.ReceiptAmount += Amount
                                        ' Without FND cash, pass 4 gives the whole remainder to
                                        ' the first detail it reaches, so its balance goes
                                        ' negative by the overpayment: billed 50.00, receipt 50.00
                                        ' and remainder 20.00 give receipt 70.00 and balance
                                        ' -20.00.
                                        ReceiptDetailLoop.BalanceAmount = ReceiptDetailLoop.BilledAmount - ReceiptDetailLoop.ReceiptAmount
                                        Amount = 0
                                    End If
                                End If
                            End If
                        End If ' OBD Check
                    End If 'Order Verification
                Next
            Next


            ' Leftover after all passes goes to FND cash only when no order was named; for a named
            ' order the caller gets it back. The original-amount component is filled before the
            ' fee component.
            If Amount > Decimal.Zero AndAlso String.IsNullOrEmpty(pOrderNumber) Then
                Amount = ApplyFNDCashAmount(Amount, True)
                If Amount > Decimal.Zero Then
                    'for the rempaing amount, apply include fee amount component
                    Amount = ApplyFNDCashAmount(Amount, False)
                End If
            End If
            'PBI default action - set the CC billing description on Receipt
            If Me.IsCreditCardReceipt And Not CType(Me.Container, IARReceipts).IsFAR002 Then 'if CC receipt, fill CC billing description in "PAY WITH RECEIPT LINES"
                FillCCBillingDescription()
            End If

            ' Zero when fully applied; otherwise the part that no line or cash line took.
            Return Amount

        End Function

#End Region


    End Class
End Namespace
