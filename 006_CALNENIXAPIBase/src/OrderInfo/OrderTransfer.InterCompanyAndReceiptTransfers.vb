' Builds balancing due-from/due-to lines for AR transactions whose details sit in another company,
' and moves posted receipt money from original order lines to new ones during an order transfer.
' It also supplies the helpers those steps and other transfer code use: amount totals, exchange
' rates, detail copying and effective-date clamping. The methods share class state:
' _MainTransferredOrderDetailLine collects validation issues, _OriginalOrderLines and
' _NewOrderlines feed the receipt transfer, and _TransferredFromOrderMaster with
' _OrderLineToBeTransferred selects the lines that are summed. Receipt transfer runs a targeted
' pass and then a catch-all pass, and resyncs the order masters after each original line so the
' second pass sees fresh balances.
Imports System.ComponentModel
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.Exceptions
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.GeneralLedgerInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.Base.MembershipInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.API.Base.MarketingInfo
Imports CALNENIX.API.OrderInfo
Imports Milerel.DataServices
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Base.SubscriptionInfo

Namespace OrderInfo
Partial Public Class OrderTransfer

#Region "data members for this partial class"
#End Region


    ''' <summary>
    ''' Balances each newly added AR detail on oDetail's line that belongs to a company other than
    ''' ARCompany. It adds a pair of lines: one charged to ARCompany's intercompany account for the
    ''' other company, and one charged to the other company's account for ARCompany with the amount
    ''' negated. Example: ARCompany 1, detail in company 2 for 100 gives DUEFROM 100 on company 1's
    ''' debit account and DUETO -100 on company 2's credit account, netting to zero.
    ''' </summary>
    Private Function InterCompanyTransfers(ByVal oDetail As IOrderDetail, ByVal ARCompany As String, _
    ByVal oInterCompanyAccounts As IGLIntercompanyAccounts, ByVal ARTransactions As IARTransactions, _
    Optional ByVal pboolCashAccountingFlag As Boolean = False _
    ) As Boolean
        Dim oFARDetails As IARTransactionDetails = Nothing
        Dim oFArTransaction As IARTransaction
        Dim oFARTransactionDetail As IARTransactionDetail
        Dim oGLInterAcct As IGLIntercompanyAccount
        Dim oAccount As InvalidGLAccountSetUpIssue = Nothing
        Dim oFTDs As IARTransactionDetails
        Dim oFTD As IARTransactionDetail
        Dim Error_Number As String = String.Empty
        Dim sFunctionCode As String = String.Empty
        Dim sARCompany As String = String.Empty
        Dim sCompany As String = String.Empty
        Dim nSgnAmt As Decimal = 0.0
        Dim blnFindAccounts As Boolean ' Used to Determine if Accounts were found.

        oFArTransaction = Nothing
        oFARTransactionDetail = Nothing
        oGLInterAcct = Nothing
        oAccount = Nothing
        oFTD = Nothing
        ' New lines are staged here instead of being added to oFArTransaction.Details, so the
        ' collections the loops below enumerate stay unchanged until the second phase.
        oFTDs = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails")

        Try

            For Each oFArTransaction In ARTransactions
                ' Reset for each transaction, so a company gets at most one balancing pair per
                ' transaction even when it has several detail lines.
                Dim handledCompanies As New List(Of String)
                ' Transactions with type code "5" never get intercompany lines.
                If StringsEqual(oFArTransaction.TransactionTypeCodeString, "5") Then Continue For
                For Each oFARTransactionDetail In oFArTransaction.Details
                    If oDetail.OrderLineNumber <> oFARTransactionDetail.OrderLineNumber Then Continue For
                    ' Only rows still in the Added state qualify; details loaded from storage are
                    ' left alone.
                    If oFARTransactionDetail.SourceRow.RowState <> DataRowState.Added Then Continue For
                    If ARCompany = oFARTransactionDetail.CompanyNumber Then Continue For ' Skip if Transaction Amount Is from an entity Company.
                    If oFArTransaction.ARTransactionNumber <> oFARTransactionDetail.ARTransactionNumber Then Continue For
                    ' Existing DUEFROM/DUETO lines are skipped so balancing lines are not
                    ' themselves balanced again.
                    If StringsEqual(oFARTransactionDetail.TransactionFunctionCode, "DUEFROM") Then Continue For
                    If StringsEqual(oFARTransactionDetail.TransactionFunctionCode, "DUETO") Then Continue For
                    ' Only the first detail of each company within a transaction builds a
                    ' balancing pair.
                    If Not handledCompanies.Contains(oFARTransactionDetail.CompanyNumber) Then
                        ' With more than two details, the company's share can span several lines,
                        ' so all lines of this transaction number in that company are summed (for
                        ' example 60 + 40 = 100). With two or fewer, this detail's own amount is
                        ' used.
                        If oFArTransaction.Details.Count > 2 Then
                            ' CType raises OverflowException for a transaction number beyond the
                            ' Integer range, and the Catch turns it into a CalnenixException.
                            nSgnAmt = SumFarTxnDetailAmounts(oFArTransaction.Details, CType(oFARTransactionDetail.ARTransactionNumber, Integer), _
                            oFARTransactionDetail.CompanyNumber)
                        Else
                            nSgnAmt = oFARTransactionDetail.BaseAmount
                        End If
                        ' Marking the company here is what makes later details of the same company
                        ' in this transaction skip the whole block.
                        handledCompanies.Add(oFARTransactionDetail.CompanyNumber)
                        ' Reset so that a failed lookup below can be detected after the loop.
                        blnFindAccounts = False
                        ' Find the Due From Account.
                        For Each oGLInterAcct In oInterCompanyAccounts
                            ' First lookup: the account row owned by ARCompany whose external
                            ' company is the detail's company.
                            If Not StringsEqual(oGLInterAcct.CompanyNumberString, ARCompany) Then Continue For
                            If Not StringsEqual(oGLInterAcct.ExternalCompanyNumber, oFARTransactionDetail.CompanyNumber) Then Continue For
                            blnFindAccounts = True
                            ' The sign picks the side. A negative amount books DUETO on the credit
                            ' account; zero or positive books DUEFROM on the debit account.
                            If nSgnAmt < 0.0 Then
                                sFunctionCode = "DUETO"
                                sARCompany = oGLInterAcct.CreditAccountString
                                ' sCompany is only refreshed when an account is set, so an empty
                                ' account keeps the company from the previous iteration.
                                If sARCompany <> "" Then sCompany = GetCompanyForAccount(sARCompany)
                            Else
                                sFunctionCode = "DUEFROM"
                                sARCompany = oGLInterAcct.DebitAccountString
                                If sARCompany.Length Then sCompany = GetCompanyForAccount(sARCompany)
                            End If
                            ' This line carries the amount with its original sign; its mirror
                            ' below carries the negated amount.
                            AddInterCompanyTxn(oFTDs, oFARTransactionDetail, oFARTransactionDetail.ARTransactionNumber, _
                                        nSgnAmt, sFunctionCode, sARCompany, sCompany)
                            ' Only the first matching account row is used.
                            Exit For
                        Next
                        ' A missing setup records an issue on the main line and leaves the Try at
                        ' once. No staged lines are appended for any transaction, and the
                        ' issue-removal step at the end is skipped, so the issue stays.
                        If Not blnFindAccounts Then
                            oAccount = New InvalidGLAccountSetUpIssue(oFARTransactionDetail)
                            oAccount.Message = "Inter Company Accounts not defined"
                            _MainTransferredOrderDetailLine.ValidationIssues.Add(oAccount)
                            Exit Try
                        End If
                        ' Second lookup mirrors the first: the row owned by the detail's company
                        ' whose external company is ARCompany.
                        blnFindAccounts = False
                        ' Find the Due To Account.
                        For Each oGLInterAcct In oInterCompanyAccounts
                            If Not StringsEqual(oGLInterAcct.CompanyNumber.Code, oFARTransactionDetail.CompanyNumber) Then Continue For
                            If Not StringsEqual(oGLInterAcct.ExternalCompanyNumber, ARCompany) Then Continue For
                            blnFindAccounts = True
                            ' Sides are swapped relative to the first lookup: negative gives
                            ' DUEFROM on the debit account, otherwise DUETO on the credit account.
                            If nSgnAmt < 0.0 Then
                                sFunctionCode = "DUEFROM"
                                sARCompany = oGLInterAcct.DebitAccountString
                                If sARCompany.Length Then sCompany = GetCompanyForAccount(sARCompany)
                            Else
                                sFunctionCode = "DUETO"
                                sARCompany = oGLInterAcct.CreditAccountString
                                If sARCompany.Length Then sCompany = GetCompanyForAccount(sARCompany)
                            End If
                            ' Negating the amount makes this line cancel the one added by the
                            ' first lookup.
                            AddInterCompanyTxn(oFTDs, oFARTransactionDetail, oFARTransactionDetail.ARTransactionNumber, _
                                        nSgnAmt * (-1), sFunctionCode, sARCompany, sCompany)
                            Exit For
                        Next ' Each GLIntercompanyAccount
                        If Not blnFindAccounts Then
                            oAccount = New InvalidGLAccountSetUpIssue(oFARTransactionDetail)
                            oAccount.Message = "Inter Company Accounts not defined"
                            _MainTransferredOrderDetailLine.ValidationIssues.Add(oAccount)
                            Exit Try
                        End If
                    End If
                Next ' Detail
            Next    ' ARTransaction

            '' Now Add Inter Company Account transactions in the Collection to the AR Transaction Object for the Original EBO Company.
            If oFTDs.Count > 0 Then
                ' Second phase: each staged line is appended to every AR transaction with the same
                ' number. Staged lines with a zero amount are dropped.
                For Each oFARTransactionDetail In oFTDs
                    '' Find The AR Transaction for the New Company with this Number.
                    For Each oFArTransaction In ARTransactions
                        If (oFArTransaction.ARTransactionNumber <> oFARTransactionDetail.ARTransactionNumber) _
                                    Or (oFARTransactionDetail.BaseAmount = 0) Then Continue For
                        ' Add New line and copy.
                        oFARDetails = oFArTransaction.Details
                        ' AddNew creates the row inside the target transaction. The values are
                        ' copied only when that new row already carries the staged line's
                        ' transaction number.
                        oFTD = oFARDetails.AddNew()
                        If (oFARTransactionDetail.ARTransactionNumber = oFTD.ARTransactionNumber) Then
                            ' Have a match then copy data.
                            CopyObject(oFARTransactionDetail, oFTD)
                        End If
                    Next
                Next
            End If

            ' Reached only when every account lookup in this call succeeded. Any invalid-setup
            ' issue still keyed to the main line is therefore removed.
            Error_Number = InvalidGLAccountSetUpIssue.GetKey(_MainTransferredOrderDetailLine)

            If (_MainTransferredOrderDetailLine.ValidationIssues.Contains(Error_Number)) Then
                _MainTransferredOrderDetailLine.ValidationIssues.Remove(Error_Number)
                Exit Try
            End If


        Catch ex As System.Exception
            ' Every failure, including the Integer conversion above, is rethrown as a
            ' CalnenixException that keeps only the message text.
            Throw New CalnenixException(ex.Message)
        End Try
    End Function

    ''' <summary>Adds an intercompany line to an AR transaction. Example: The
    ''' first line is AcctsRec for company 1, the second line is Sales for 1, the
    ''' third line is Due From for 1 and the fourth is Due To for 2.</summary>
    Private Sub AddInterCompanyTxn(ByRef oNewFarTxnDetails As IARTransactionDetails, _
    ByVal oFarTxnDetail As IARTransactionDetail, ByVal plngFarTxnNo As Long, _
    ByVal psngAmount As String, ByVal pstrFunctionCode As String, ByVal pstrAccount As String, _
    ByVal pstrCompany As String)

        ' Add a row to the specified TransactionDetails collection and set its
        ' column values from the specified source detail object and parameters.
        Dim oFarTxnDetail_New As IARTransactionDetail = oNewFarTxnDetails.AddNew()

        ' The amount, account, company and function code come from the caller. Currencies,
        ' organization, order number and line number come from the source detail, and the
        ' intercompany and consolidated GL numbers and rates start at zero.
        With oFarTxnDetail_New
            .BaseAmount = CDec(psngAmount)
            .IntercompanyGLTransactionNumber = 0
            .IntercompanyGLXrate = 0
            .ConsolidatedGLTransactionNumber = 0
            .ConsolidatedGLXrate = 0
            .IntercompanyGLCurrency = oFarTxnDetail.IntercompanyGLCurrency
            .ConsolidatedGLCurrency = oFarTxnDetail.ConsolidatedGLCurrency
            .ARTransactionNumber = plngFarTxnNo
            .OrganizationId = oFarTxnDetail.OrganizationId
            .Account = pstrAccount
            .CompanyNumber = pstrCompany
            .OrderNumber = oFarTxnDetail.OrderNumber
            .OrderLineNumber = oFarTxnDetail.OrderLineNumber
            .TransactionFunctionCode = pstrFunctionCode
        End With

    End Sub
    ''' <summary>
    ''' Totals BaseAmount over the details that match both the transaction number and the company;
    ''' returns 0 when none match. Example: lines of 60 and 40 for company 2 give 100.
    ''' </summary>
    Private Function SumFarTxnDetailAmounts(ByVal ArTransactionDetails As IARTransactionDetails, ByVal ARTransactionNumber As Integer, ByVal ARCompanyNumber As String) As Decimal

        Dim itotal As Decimal = 0
        For Each oDetail As IARTransactionDetail In ArTransactionDetails
            If oDetail.ARTransactionNumber <> ARTransactionNumber Then Continue For
            If Not StringsEqual(oDetail.CompanyNumber, ARCompanyNumber) Then Continue For
            itotal += oDetail.BaseAmount
        Next

        Return itotal

    End Function
    ''' <summary>
    ''' Both bounds are inclusive, and an end date of Date.MinValue is treated as open-ended, so any
    ''' date on or after the start passes.
    ''' </summary>
    Private Function CheckOrderDateIsInValidRange(ByVal pdtStartDate As Date, ByVal pdtEndDate As Date, ByVal pdtDateToCheck As Date) As Boolean

        'Return true for blank end date
        Return (pdtStartDate <= pdtDateToCheck AndAlso pdtEndDate >= pdtDateToCheck) OrElse (pdtStartDate <= pdtDateToCheck AndAlso pdtEndDate = Date.MinValue)

    End Function

    'M-11306 - Adding support for transferring Cash Accounting Receipts between orders.
    Private Sub CreateReceiptTransfer()
        ' Moves credit from the original order lines to the new lines in two passes. The first
        ' pass sends money only to matching new lines with remaining balance. The second pass
        ' pushes any credit still left onto the first new line without a balance cap.
        Dim originalOrderLine As IOrderDetail
        Dim newOrderLine As IOrderDetail
        Dim amountLeftToTransfer As Decimal

        Dim leftBalance As Decimal
        Dim sumTransferredReceipt As Decimal

        sumTransferredReceipt = 0.0

        For Each originalOrderLine In _OriginalOrderLines
            ' A credit balance becomes a positive amount to move: a balance of -50 gives 50. A
            ' zero or positive balance moves nothing.
            amountLeftToTransfer = -originalOrderLine.LineBalanceAmount

            '1. Transfer to proper order line (related - related lines (or order line - order line if no related). Check Product and Detection.
            '1.1 Check if need to transfer money - Do it for each receipt
            '    (take note that slecting one of the receipts may classifies it as the only one to be transferred if the amount available from that Receipt is sufficient).

            For Each newOrderLine In _NewOrderlines
                '1.a Check if order line is in New list (original order line: _OrderLineToBeTransferred)
                If ((originalOrderLine.TransferToOrder = newOrderLine.OrderNumber AndAlso originalOrderLine.TransferToOrderLineNumber = newOrderLine.OrderLineNumber) _
                    OrElse (TransferToProductID <> TransferredProductID OrElse IsZipLinkedLine(originalOrderLine, newOrderLine))) AndAlso Not newOrderLine.LineTypeCodeString = "IC" Then
                    ' Only the transferred line itself or lines related to it take part in the
                    ' targeted pass.
                    If originalOrderLine.RelatedLineNumber = _OrderLineToBeTransferred OrElse originalOrderLine.OrderLineNumber = _OrderLineToBeTransferred Then
                        leftBalance = newOrderLine.LineBalanceAmount

                        ' Money moves only when the original line still has credit and the new
                        ' line still owes something. leftBalance caps how much this new line can
                        ' take.
                        If amountLeftToTransfer > 0 AndAlso leftBalance > 0 Then
                            sumTransferredReceipt = CalculateAndTransferReceipts(originalOrderLine, newOrderLine, amountLeftToTransfer, leftBalance)
                            leftBalance -= sumTransferredReceipt
                            amountLeftToTransfer -= sumTransferredReceipt
                            ' Stops scanning new lines once the whole credit has been placed.
                            If amountLeftToTransfer <= 0 Then Exit For
                        End If
                    End If
                End If
            Next

            'Reset Amount and Sum
            amountLeftToTransfer = 0.0
            'resync transfer-to and -from order masters.
            RepopulateTransferToAndFromOrders()
        Next

        '2. Rest of Transfer
        For Each originalOrderLine In _OriginalOrderLines
            ' Balances are read again here. RepopulateTransferToAndFromOrders ran after each line
            ' of the first pass, so only credit the first pass could not place remains.
            amountLeftToTransfer = -originalOrderLine.LineBalanceAmount
            If amountLeftToTransfer > 0 Then
                ' alwaysTransfer lifts the target-balance cap, so leftBalance 0 does not block the
                ' move. _NewOrderlines must hold at least one line here.
                sumTransferredReceipt = CalculateAndTransferReceipts(originalOrderLine, _NewOrderlines(0), amountLeftToTransfer, 0.0, True)
            End If
        Next
    End Sub

    'Checking if originalOrderLine is a ZipLinked line.
    Private Function IsZipLinkedLine(ByVal transferFromDetailLine As IOrderDetail, ByVal transferToDetailLine As IOrderDetail) As Boolean
        ' True only when both lines are MBR lines at the same level above 1, the target line is
        ' type "IP", and the group details hold the required flags. The main transferred line's
        ' group must include zip links, and both the from and to groups must be zip-linked. A
        ' missing group detail gives False.
        Dim isZipLink As Boolean = False

        Dim ToGroupDetail As IMembershipGroupDetail = Nothing
        Dim FromGroupDetail As IMembershipGroupDetail = Nothing
        Dim CurrentGroupDetail As IMembershipGroupDetail = Nothing

        If transferFromDetailLine.Subsystem = "MBR" And transferToDetailLine.Subsystem = "MBR" And transferFromDetailLine.LineLevel = transferToDetailLine.LineLevel AndAlso transferFromDetailLine.LineLevel > 1 AndAlso transferToDetailLine.LineLevel > 1 AndAlso transferToDetailLine.LineTypeCodeString = "IP" Then
            'ZipLink only if TransferToOrder has ZipLinkFlag, TransferFromOrder has ZipLinkFlag.
            ToGroupDetail = CachedApplicationData.ApplicationDataCache.MembershipGroupDetail(_MainTransferredOrderDetailLine.OrganizationId, _MainTransferredOrderDetailLine.OrganizationUnitId, _MainTransferredOrderDetailLine.Product.MembershipProduct.MemberGroupString, _MainTransferredOrderDetailLine.Product.MembershipProduct.Level1)
            FromGroupDetail = CachedApplicationData.ApplicationDataCache.MembershipGroupDetail(transferFromDetailLine.OrganizationId, transferFromDetailLine.OrganizationUnitId, transferFromDetailLine.Product.MembershipProduct.MemberGroupString, transferFromDetailLine.Product.MembershipProduct.Level1)
            CurrentGroupDetail = CachedApplicationData.ApplicationDataCache.MembershipGroupDetail(transferToDetailLine.OrganizationId, transferToDetailLine.OrganizationUnitId, transferToDetailLine.Product.MembershipProduct.MemberGroupString, transferToDetailLine.Product.MembershipProduct.Level1)
            If ToGroupDetail IsNot Nothing AndAlso FromGroupDetail IsNot Nothing AndAlso CurrentGroupDetail IsNot Nothing AndAlso ToGroupDetail.IncludeZipLinksFlag AndAlso FromGroupDetail.ZipLinkedFlag AndAlso CurrentGroupDetail.ZipLinkedFlag Then
                isZipLink = True
            End If
        End If

        Return isZipLink
    End Function

    'Calculating Receipts to transfer and transfer.
    Private Function CalculateAndTransferReceipts(ByVal transferFromDetailLine As IOrderDetail, ByVal transferToDetailLine As IOrderDetail, ByVal amountLeftToTransfer As Decimal, ByVal leftBalance As Decimal, Optional alwaysTransfer As Boolean = False) As Decimal
        ' Receipts are keyed by receipt number, so a duplicate number makes SortedList.Add throw
        ' and the walk below runs from the highest receipt number down.
        Dim receiptList As New SortedList
        Dim aReceipt As IARReceipt
        Dim receiptTransactions As IARReceipts
        Dim amountToTransfer As Decimal
        Dim transferAmount As Decimal
        Dim predecessor As Integer
        Dim sumTransferredReceipt As Decimal

        sumTransferredReceipt = 0.0
        transferAmount = 0.0
        amountToTransfer = 0.0

        'Get receipts that are applicable to this line.
        receiptTransactions = GetReceiptsForTransfer(transferFromDetailLine)

        For Each aReceipt In receiptTransactions
            receiptList.Add(aReceipt.ReceiptNumber, aReceipt)
        Next

        Dim FromLine As IOrderDetail = transferFromDetailLine
        ' The running remainder starts at the requested amount and shrinks as each receipt is
        ' moved.
        amountToTransfer = amountLeftToTransfer

        If (amountToTransfer > 0 OrElse alwaysTransfer) Then
            For predecessor = receiptList.Count - 1 To 0 Step -1
                aReceipt = receiptList.GetByIndex(predecessor)

                ' Unposted receipts are never transferred.
                If aReceipt.PostedFlag = True Then
                    'OrderTransfer table is populated from this orderline only to get the actual amount from orderline.

                    Dim TransactionLine As IARTransaction
                    Dim prevAppliedAmount As Decimal = 0.0

                    ' Applied amounts on the from line are summed and then negated into a positive
                    ' figure. An applied -30 becomes 30.
                    For Each TransactionLine In aReceipt.Transactions
                        If TransactionLine.OrderLineNumber = transferFromDetailLine.OrderLineNumber Then
                            prevAppliedAmount += TransactionLine.ActualAmount
                        End If
                    Next
                    prevAppliedAmount = -prevAppliedAmount

                    ' The whole applied amount is taken when it fits in the remainder, or in
                    ' always-transfer mode once the remainder has gone negative; otherwise only
                    ' the remainder is taken. Example: remainder 50, receipts applying 30 and 40
                    ' give 30, then 20.
                    If ((prevAppliedAmount <= amountToTransfer) Or (alwaysTransfer AndAlso amountToTransfer < 0)) Then
                        transferAmount = prevAppliedAmount
                    Else
                        transferAmount = amountToTransfer
                    End If

                    If transferAmount > 0 Then
                        ' Outside always-transfer mode, the move is also capped by the target
                        ' line's remaining balance. For example, 30 with leftBalance 20 moves 20.
                        If transferAmount > leftBalance AndAlso alwaysTransfer = False Then transferAmount = leftBalance

                        'transfer Receipt
                        aReceipt.CreateReceiptTransferLineLevel(FromLine.OrderNumber, FromLine.OrderLineNumber, transferToDetailLine.OrderNumber, transferToDetailLine.OrderLineNumber, transferAmount)
                        ' The returned sum is what callers subtract from their own remainder and
                        ' balance; changes to leftBalance here do not reach the caller.
                        sumTransferredReceipt += transferAmount
                        amountToTransfer -= transferAmount
                        leftBalance -= transferAmount
                    End If
                End If
            Next
        End If

        FromLine = Nothing

        Return sumTransferredReceipt
    End Function

    'Recognized Revenue for the Transfer Orderline, header and its children
    Private Function GetRecognizedServiceAmount() As Decimal
        ' Records the lines counted in the first loop, so the MBR loop below does not add their
        ' revenue twice.
        Dim existTransferredToOrderLineNumbers As New SortedList()
        Dim OrderLine As IOrderDetail
        Dim index As Integer
        ' MTG lines return 0 without resetting the totals fields, so those fields keep any earlier
        ' values.
        If (_MainTransferredOrderDetailLine.Subsystem = "MTG") Then  'M-09340
            Return 0
        End If
        TotalActualRecognizedRevenue = 0.0
        TotalActualTaxRecognized = 0.0

        For Each OrderLine In _TransferredFromOrderMaster.Details
            ' Counts lines of the transferred group (the line itself or its related lines) that
            ' are dirty and already have a transfer-to order.
            If OrderLine.ObjectState = BusinessObjectState.Dirty And OrderLine.TransferToOrder.Length > 0 And (OrderLine.RelatedLineNumber = _OrderLineToBeTransferred Or OrderLine.OrderLineNumber = _OrderLineToBeTransferred) Then
                TotalActualRecognizedRevenue += ActualRecognizedRevenue(OrderLine)
                TotalActualTaxRecognized += ActualTaxRecognized(OrderLine)
                existTransferredToOrderLineNumbers.Add(OrderLine.OrderLineNumber, OrderLine.OrderLineNumber)
            End If
        Next
        'M-11102 start changes
        If (_MainTransferredOrderDetailLine.Subsystem = "MBR") Then
            ' M-21379 : Need to Process all Orderline from Transfer From, So added for loop
            For index = 0 To _TransferredFromOrderMaster.Details.Count - 1

                ' For MBR, this also adds "IP" lines related to the main line that are not the
                ' main line, did not come from another transfer, and were not counted above.
                If ((_TransferredFromOrderMaster.Details(index).LineTypeCodeString = "IP") And
                    (_TransferredFromOrderMaster.Details(index).RelatedLineNumber = _MainTransferredOrderDetailLine.OrderLineNumber) And
                    (_TransferredFromOrderMaster.Details(index).OrderLineNumber <> _MainTransferredOrderDetailLine.OrderLineNumber) And
                    _TransferredFromOrderMaster.Details(index).TransferFromOrder.Length = 0 And Not existTransferredToOrderLineNumbers.Contains(_TransferredFromOrderMaster.Details(index).OrderLineNumber)
                    ) Then

                    TotalActualRecognizedRevenue += ActualRecognizedRevenue(_TransferredFromOrderMaster.Details(index))
                    TotalActualTaxRecognized += ActualTaxRecognized(_TransferredFromOrderMaster.Details(index))
                End If
            Next
            'End of M-11102
        End If

        'End of M-06432
        Return TotalActualRecognizedRevenue + TotalActualTaxRecognized

    End Function

    ''' <summary>
    ''' Paid Less Refund for the Transfer Orderline, header and its children
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPaidLessRefundAmount() As Decimal
        ' The field is reset first and then accumulated. The same total is returned and also left
        ' in TotalPaidLessRefund for other code.
        TotalPaidLessRefund = 0.0

        Dim OrderLine As IOrderDetail

        For Each OrderLine In _TransferredFromOrderMaster.Details
            ' A line of the transferred group counts when it is dirty and either has a transfer-to
            ' order or the product changes.
            If ((OrderLine.TransferToOrder.Length > 0 Or TransferToProductID <> TransferredProductID) AndAlso OrderLine.ObjectState = BusinessObjectState.Dirty AndAlso (OrderLine.RelatedLineNumber = _OrderLineToBeTransferred Or OrderLine.OrderLineNumber = _OrderLineToBeTransferred)) Then
                TotalPaidLessRefund += GetActualPaidLessRefund(OrderLine.OrderLineNumber)
            End If
        Next
        Return TotalPaidLessRefund

    End Function
    ''' <summary>
    ''' Calculates the Exchange Rate during the Transfer process
    ''' </summary>
    ''' <param name="orderMaster"></param>
    ''' <remarks></remarks>
    Private Sub SetOrderMasterExchangeRate(ByVal orderMaster As IOrderMaster)
        ' The rate converts from the organization's currency to the order's currency as of the
        ' order date.
        Dim orderMasterXRate As IApplicationExchangeRate
        orderMasterXRate = CachedApplicationData.ApplicationDataCache.ExchangeRate(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(orderMaster.OrganizationId).CurrencyCodeString, _
        orderMaster.CurrencyCodeString, orderMaster.OrderDate)
        orderMaster.Xrate = orderMasterXRate.Xrate
        orderMaster.XrateDate = orderMasterXRate.XrateDate
    End Sub

    ''' <summary>
    ''' Set OrderDetail Exchange Rate.
    ''' </summary>
    ''' <param name="orderDetail">order detail</param>
    Private Sub SetOrderDetailExchangeRate(ByVal orderDetail As IOrderDetail)
        ' use cached exchange rate if it's already set.
        If _ExchangeRate Is Nothing Then
            'Need to Calculate Exchange rate based on the Application Organization's Currency Code and Order Detail's Currency Code
            _ExchangeRate = CachedApplicationData.ApplicationDataCache.ExchangeRate(CachedApplicationData.ApplicationDataCache.ApplicationOrganization(orderDetail.OrganizationId).CurrencyCodeString, _
                                                            orderDetail.CurrencyCode, orderDetail.OrderDate)

        End If
        ' Xrate and XrateDate are unlocked only for the write and then locked again, so both end
        ' up read-only whatever their earlier state. The rate is cached on the first call and
        ' reused for every later detail, whatever that detail's currency or date.
        orderDetail.ReadOnly("Xrate") = False
        orderDetail.Xrate = _ExchangeRate.Xrate
        orderDetail.ReadOnly("Xrate") = True
        orderDetail.ReadOnly("XrateDate") = False
        orderDetail.XrateDate = _ExchangeRate.XrateDate
        orderDetail.ReadOnly("XrateDate") = True
    End Sub

    ''' <summary>
    ''' Transfer Some of the OrderDetail Properties to a new OrderDetail
    ''' </summary>
    ''' <param name="copyFromDetail">Detail to transfer from</param>
    ''' <param name="copyToDetail">Detail to transfer to</param>
    Private Sub CopyDetail(ByVal copyFromDetail As IOrderDetail, ByVal copyToDetail As IOrderDetail)

        '' TIR 06635
        Dim [alias] As Hashtable = CType(copyFromDetail, IBusinessObject).Schema.GetPropertyToColumnMap()
        ' The alias map turns a value-property name into its source column name. Value properties
        ' are copied as raw row values, while code properties below go through SetPropertyValue.
        Dim column As String
        ''Loop through the Value properties and copy them from existing detail to the new detail
        For i As Short = 0 To CType(copyFromDetail, IBusinessObject).Schema.ValueProperties.Count - 1

            ' Audit fields and the bin location stay as they were on the target detail.
            If StringInArr(CType(copyFromDetail, IBusinessObject).Schema.ValueProperties(i).Name, "AddedBy", "BinLocation", "ChangedBy") Then
                Continue For
            End If

            column = CStr([alias](CType(copyFromDetail, IBusinessObject).Schema.ValueProperties(i).Name))
            CType(copyToDetail, IBusinessObject).SourceRow(column) = CType(copyFromDetail, IBusinessObject).SourceRow(column)

        Next

        ''Loop through the code properties and copy them from existing detail to the new detail
        For j As Short = 0 To CType(copyFromDetail, IBusinessObject).Schema.CodeProperties.Count - 1
            ' Code properties are copied through the property setter, not the raw row.
            CType(copyToDetail, IBusinessObject).SetPropertyValue( _
                             CType(copyFromDetail, IBusinessObject).Schema.CodeProperties(j), _
                             CType(copyFromDetail, IBusinessObject).GetPropertyValue(CType(copyFromDetail, IBusinessObject).Schema.CodeProperties(j).Name) _
            )
        Next

    End Sub

    ''' <summary>
    ''' Copy Base class fields
    ''' </summary>
    ''' <param name="FromObject">Objecy to copy from</param>
    ''' <param name="ToObject">Object to copy to</param>
    Private Sub CopyObject(ByVal FromObject As IBusinessObject, ByVal ToObject As IBusinessObject)

        ' Copies by ordinal: the i-th value property is assumed to sit at column i in both rows,
        ' so both objects need the same schema. Properties without a column name are skipped.
        For i As Short = 0 To FromObject.Schema.ValueProperties.Count - 1
            If CType(FromObject.Schema.ValueProperties(i), IValuePropertyInfo).ColumnName IsNot Nothing Then
                ToObject.SourceRow(i) = FromObject.SourceRow(i)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Clamps EffectiveDate into the cycle of the given line on the transferred-from order.
    ''' Example: with an effective date after CycleEndDate, the end date is returned; with one
    ''' before CycleBeginDate, the begin date is returned.
    ''' </summary>
    Private Function GetEffectiveDate(ByVal OrderLineNo As Short, ByVal EffectiveDate As Date) As Date
        Dim OrderLine As IOrderDetail = Nothing

        For Each OrderDetail As IOrderDetail In _TransferredFromOrderMaster.Details
            If OrderDetail.OrderLineNumber = OrderLineNo Then
                OrderLine = OrderDetail
                Exit For
            End If
        Next

        ' A line that is not found, or that is neither MBR nor SUB, returns Date.MinValue.
        If OrderLine Is Nothing OrElse Not (OrderLine.Subsystem = "MBR" OrElse OrderLine.Subsystem = "SUB") Then Return Date.MinValue
        If OrderLine.CycleEndDate <= EffectiveDate Then
            Return OrderLine.CycleEndDate
        ElseIf EffectiveDate <= OrderLine.CycleBeginDate Then
            Return OrderLine.CycleBeginDate
        Else
            Return EffectiveDate
        End If

    End Function


End Class
End Namespace
