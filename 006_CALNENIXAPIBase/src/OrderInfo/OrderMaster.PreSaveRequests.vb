' Builds the database requests that an order save runs for side effects outside the order's own
' rows. These include moving renewal dates onto original lines, moving shipping charges off a
' cancelled line, and reducing credit card transactions. They also cover transferring receipts to
' split lines, scheduling payments, raising meeting capacity and re-billing receipts. Each builder
' reads the order's shared state: Details, Transactions, PreviousShipAmounts, OrderNumber, the
' bill-to customer and the split or alternate edition flags. Each one either returns a
' SimpleRequest, an UpdateRequest or an IRequestSet, or appends to a RequestSet passed ByRef.
' Builders that find nothing to do return Nothing or add nothing, so callers must check before
' adding the result to the save.
#Region " Imports "

Imports System.Text
Imports System.Xml
Imports CALNENIX.Classes
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Interfaces

Imports CALNENIX.API.Core
Imports CALNENIX.API.IdentityInfo
Imports CALNENIX.Enumerations

#End Region

Namespace OrderInfo

    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region " Member Variables "

#End Region

#Region " Private Methods "

#Region " Pre-Save Methods "

#Region " Renewal Date In Order Detail "

        ' This function is used to update detail table with renewal date of the order. 
        Private Function GetRenewalDateRequest() As SimpleRequest
            ' Stays Nothing unless at least one detail line qualifies, so a Nothing result means
            ' no renewal date update is needed.
            Dim request As SimpleRequest = Nothing

            ' Nothing until the first qualifying line is found; the SQL is only built when this
            ' holds at least one line number.
            Dim sbLineNumbers As StringBuilder = Nothing
            Dim sbSQL As StringBuilder = Nothing
            For Each oDetail As API.OrderInfo.IOrderDetail In Details
                ' Only rows already loaded and changed in this session are considered; new,
                ' deleted and unchanged detail rows are skipped.
                If oDetail.SourceRow.RowState = DataRowState.Modified Then
                    If StringInArr(oDetail.Subsystem, "MBR", "SUB") Then
                        ' A non-empty original order number marks the line as a renewal of an
                        ' earlier order line.
                        If Not StringsEqual(oDetail.OriginalOrderNumber, String.Empty) Then
                            ' Qualifies a renewal line that moved from status P to A in this save
                            ' and whose RenewalDateThisOrder was changed to equal its invoice
                            ' date.
                            If StringsEqual(oDetail.LineStatusCodeString, "A") _
                                AndAlso StringsEqual(oDetail.GetOriginalPropertyValue("LINE_STATUS_CODE"), "P") _
                                AndAlso oDetail.IsPropertyValueChanged("RenewalDateThisOrder") AndAlso oDetail.RenewalDateThisOrder = oDetail.InvoiceDate Then

                                If sbLineNumbers Is Nothing Then
                                    sbLineNumbers = New StringBuilder
                                    sbLineNumbers.Append(oDetail.OrderLineNumber.ToString)
                                Else
                                    sbLineNumbers.Append("," & oDetail.OrderLineNumber.ToString)
                                End If
                            End If
                        End If
                    End If
                End If
            Next 'oDetail

            If sbLineNumbers IsNot Nothing Then
                sbSQL = New StringBuilder
                ' D is the original order line and R is the renewal line in this order; the
                ' original line's RENEWAL_DATE_NEXT_ORDER takes the renewal line's invoice date.
                sbSQL.Append("UPDATE D ")
                sbSQL.Append("SET RENEWAL_DATE_NEXT_ORDER = R.INVOICE_DATE, ")
                sbSQL.Append("MODOPER = " & QuoteString(AddModOperatorAlias) & ", ")
                sbSQL.Append("MODDATE = GETDATE(), ")
                ' Incrementing CONCURRENCY_ID means any copy of the original row loaded before
                ' this update no longer matches the stored value.
                sbSQL.Append("CONCURRENCY_ID = D.CONCURRENCY_ID + 1")
                sbSQL.Append("FROM ORDER_DETAIL D ")
                sbSQL.Append("INNER JOIN ORDER_DETAIL R ")
                ' The join pairs each renewal line with the original line it points to, through
                ' both the original order number and the original line number.
                sbSQL.Append("ON R.ORIGINAL_ORDER_NO = D.ORDER_NO ")
                sbSQL.Append("AND R.ORIGINAL_ORDER_LINE_NO = D.ORDER_LINE_NO ")
                sbSQL.Append("WHERE R.ORDER_NO = ")
                ' The order number is quoted; the line numbers are integers and go into the IN
                ' list unquoted.
                sbSQL.Append(QuoteString(OrderNumber))
                sbSQL.Append(" AND R.ORDER_LINE_NO IN(")
                sbSQL.Append(sbLineNumbers)
                sbSQL.Append(")")

                request = New SimpleRequest("RenewalDateRequest", sbSQL.ToString)
            End If

            Return request
        End Function

#End Region

#Region " Order Cancellation - Ship Amount Transfer to Non-Cancelled Lines "

        ''' <summary>
        ''' Appends to the caller's set one stored procedure call that spreads the cancelled line's
        ''' shipping amount over the lines listed in PreviousShipAmounts. No request is added when
        ''' PreviousShipAmounts is empty or no type 1 or 3 transaction exists on the line.
        ''' </summary>
        Private Sub ProcessShippingAmountTransferToNonCancelledLines(ByRef oRequestSet As RequestSet, _
                                                                     ByVal LineToBeCancelled As Integer, _
                                                                     Optional ByVal IsMuliLineCancellation As Boolean = False)

            Dim sbSQL As New StringBuilder
            Dim sDelim As String = ","
            Dim sNULL As String = "NULL"
            Dim dtChangedOn As Date = Date.MinValue
            Dim dShipAmountToBeTransfered As Decimal
            Dim sPrevShipXML As String

            sPrevShipXML = BuildPreviousShipAmountXMLString()   ' Generating XML string containing all non-cancelled line numbers and the new amounts
            If Not String.IsNullOrEmpty(sPrevShipXML) Then
                ' Expects LineToBeCancelled to be a line number present in Details.
                Dim oLineToBeCancelled As API.OrderInfo.IOrderDetail = Details.FindObject("OrderLineNumber", LineToBeCancelled) 'Line need to be cancelled
                ' A type 1 transaction is preferred and type 3 is the fallback; its receipt
                ' supplies the currency code and operator alias passed to the procedure.
                Dim oCancelledLineTxn As API.AccountingInfo.IARTransaction = oLineToBeCancelled.OrderTransactions.FindObject("TransactionTypeCode", "1")
                If oCancelledLineTxn Is Nothing Then
                    oCancelledLineTxn = oLineToBeCancelled.OrderTransactions.FindObject("TransactionTypeCode", "3")
                End If

                If oCancelledLineTxn IsNot Nothing Then
                    'In case of multiple line cancellation, ShipAmount on cancelline given by user can be diffrent form ActulShippAmount, used ActualShipAmount in that case
                    If IsMuliLineCancellation Then
                        ' Without multi-line cancellation this assignment is skipped, and the
                        ' Decimal keeps its default of 0, which is what the procedure receives.
                        dShipAmountToBeTransfered = oLineToBeCancelled.GetOriginalPropertyValue("ActualShipAmount")
                    End If

                    Dim request As New SimpleRequest("Transfer Ship Amount", _
                                                     GenerateStoredProcedureCallToShipAmountTransfer(sPrevShipXML, _
                                                                                                     OrderNumber, _
                                                                                                     LineToBeCancelled, _
                                                                                                     dShipAmountToBeTransfered, _
                                                                                                     oCancelledLineTxn.ReceiptInfo.CurrencyCode, _
                                                                                                     BillMasterCustomerId, _
                                                                                                     BillSubCustomerId, _
                                                                                                     oCancelledLineTxn.ReceiptInfo.AddModOperatorAlias.ToUpper()))
                    ' oRequestSet is the caller's set, so the request runs as part of the same
                    ' save.
                    oRequestSet.Add(request)

                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns the text of a positional call with ten arguments in a fixed order. The order is
        ''' XML, order number, line, amount, currency, bill master, bill sub, operator, payment
        ''' application and batch. Reordering the appends changes which procedure parameter receives
        ''' each value.
        ''' </summary>
        Private Function GenerateStoredProcedureCallToShipAmountTransfer(ByVal PrevShipXML As String, _
                                                                          ByVal OrderNumber As String, _
                                                                          ByVal LineToBeCancelled As Integer, _
                                                                          ByVal CancelledLineShipAmount As Decimal, _
                                                                          ByVal CurrencyCode As String, _
                                                                          ByVal BillMasterCustomerId As String, _
                                                                          ByVal BillSubCustomerId As Integer, _
                                                                          ByVal AddModOperatorAlias As String) As String

            Dim sbSQL As New StringBuilder
            Dim sDelim As String = ","
            Dim sNULL As String = "NULL"
            Dim dtChangedOn As Date = Date.MinValue

            With sbSQL
                .Append("usp_ProcessShipAmountXfrToNonCancelledLines ")                                     ' Stored Procedure Name
                .Append(QuoteString(PrevShipXML) & sDelim)                                                  ' Previous Ship Amounts
                .Append(QuoteString(OrderNumber) & sDelim)                                                  ' Order Number
                .Append(LineToBeCancelled & sDelim)                                                         ' Ordered Line to be cancelled
                ' The Decimal is appended unquoted by string concatenation, so it reaches the
                ' procedure as a numeric literal.
                .Append(CancelledLineShipAmount & sDelim)                                                   ' Actual ship amount to be transfered.
                .Append(QuoteString(CurrencyCode) & sDelim)                                                 ' CurrencyCode for new FAR receipt
                .Append(QuoteString(BillMasterCustomerId) & sDelim)                                         ' BillMasterCustomerID for new FAR receipt
                .Append(BillSubCustomerId & sDelim)                                                         ' BillSubCustomerID for new FAR receipt
                .Append(QuoteString(AddModOperatorAlias.ToUpper) & sDelim)                                  ' AddModOperator for new FAR receipt and FAR transaction
                ' The payment application code comes from the global placeholder store and is
                ' upper-cased like the operator alias.
                .Append(QuoteString([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper) & sDelim)        ' Payment Application

                ' IgnoreBatchInTXN gets Date.MinValue and the cancelled line number. When it
                ' returns True the last argument is the literal NULL; otherwise it is the quoted
                ' batch id for the current org and org unit.
                If Not IgnoreBatchInTXN(dtChangedOn, LineToBeCancelled) Then                                'Batch To be considered for Txn
                    .Append(QuoteString([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId))
                Else                                                                                        ' Null Batch for Txn
                    .Append(sNULL)
                End If

            End With

            Return sbSQL.ToString
        End Function

        ''' <summary>
        ''' Writes one self-closing ORDERLINESHIPAMOUNT element per entry with no root element. For
        ''' example, {1: 10, 3: 5} gives &lt;ORDERLINESHIPAMOUNT ORDER_LINE_NUMBER="1"
        ''' PREV_SHIP_AMOUNT="10" /&gt;&lt;ORDERLINESHIPAMOUNT ORDER_LINE_NUMBER="3"
        ''' PREV_SHIP_AMOUNT="5" /&gt;. Returns an empty string when there are no entries, which
        ''' callers treat as nothing to transfer.
        ''' </summary>
        Private Function BuildPreviousShipAmountXMLString() As String
            Dim iLineNumber As Integer
            Dim sbXMLString As New StringBuilder
            If PreviousShipAmounts IsNot Nothing AndAlso PreviousShipAmounts.Count > 0 Then
                For Each iLineNumber In PreviousShipAmounts.Keys
                    sbXMLString.AppendFormat("<{0} ", "ORDERLINESHIPAMOUNT")
                    ' Argument {1} is a double-quote character, so the format wraps the value in
                    ' quotes to form an XML attribute.
                    sbXMLString.AppendFormat("ORDER_LINE_NUMBER={1}{0}{1}", iLineNumber, """")
                    sbXMLString.Append(" ")
                    sbXMLString.AppendFormat("PREV_SHIP_AMOUNT={1}{0}{1}", PreviousShipAmounts.Item(iLineNumber), """")
                    sbXMLString.Append(" />")
                Next
            End If
            Return sbXMLString.ToString
        End Function

#End Region

#Region " Ship Amount Transfer to Non-Cancelled Lines on upgrade during line cancellation "

        ''' <summary>
        ''' For a cancelled line paid by a card distribution (type 9 with a receipt number), each
        ''' line whose shipping rose since PreviousShipAmounts has its first type 9 transaction on
        ''' the same card reduced by that rise. Returns Nothing when no FAR_TXN row needs changing.
        ''' </summary>
        Private Function UpdateFarTxnForShippingChargesDistributionOnCancellation(ByVal oCancelDetail As API.OrderInfo.IOrderDetail) As IRequestSet

            Dim iLineNumber As Integer
            Dim oLineDetail As API.OrderInfo.IOrderDetail
            Dim dTransferedAmount As Decimal
            Dim oRequestSet As IRequestSet = Nothing
            Dim oRequest As UpdateRequest = Nothing

            If oCancelDetail IsNot Nothing _
                AndAlso PreviousShipAmounts IsNot Nothing _
                AndAlso PreviousShipAmounts.Count > 0 Then

                Dim oCreditCardTxn As API.AccountingInfo.IARTransaction = oCancelDetail.OrderTransactions.FindObject("TransactionTypeCode", "9")
                If oCreditCardTxn IsNot Nothing Then
                    If oCreditCardTxn.ReceiptInfo IsNot Nothing Then
                        ' A receipt number of 0 or less means no receipt is recorded, so there is
                        ' no card to compare against.
                        If oCreditCardTxn.ReceiptInfo.ReceiptNumber > 0 Then

                            For Each iLineNumber In PreviousShipAmounts.Keys

                                oLineDetail = Details.FindObject("OrderLineNumber", iLineNumber)
                                If Not oLineDetail Is Nothing Then
                                    ' The rise in shipping on this line, e.g. ActualShipAmount 15
                                    ' against a previous 10 gives 5; a zero or negative change
                                    ' leaves the line's transactions untouched.
                                    dTransferedAmount = oLineDetail.ActualShipAmount - PreviousShipAmounts.Item(iLineNumber)
                                    If dTransferedAmount > 0 Then
                                        For Each oTxn As API.AccountingInfo.IARTransaction In oLineDetail.OrderTransactions
                                            If StringsEqual(oTxn.TransactionTypeCodeString, "9") Then
                                                If oTxn.ReceiptInfo IsNot Nothing Then
                                                    If oTxn.ReceiptInfo.ReceiptNumber > 0 Then

                                                        ' If payment and tayment distribution is received through same credit card then update FAR_TXN for that transcation
                                                        If CheckWhetherPaymentReceivedThroughSameCreditCard(oCreditCardTxn.ReceiptInfo, oTxn.ReceiptInfo) Then

                                                            If oRequestSet Is Nothing Then oRequestSet = New RequestSet
                                                            oRequest = New UpdateRequest
                                                            With oRequest
                                                                .TableName = "FAR_TXN"
                                                                ' ACTUAL_AMOUNT is in the transaction's own
                                                                ' currency, so the full transferred amount is
                                                                ' subtracted.
                                                                .AddColumn("ACTUAL_AMOUNT", oTxn.ActualAmount - (dTransferedAmount))
                                                                ' In base currency the same amount comes off base
                                                                ' and payment amounts. Otherwise it is divided by
                                                                ' the transaction rate and rounded in base currency,
                                                                ' e.g. 10 at a rate of 1.25 subtracts 8.
                                                                If StringsEqual(oTxn.ActualCurrencyCode, BaseCurrency) Then
                                                                    .AddColumn("BASE_AMOUNT", oTxn.BaseAmount - (dTransferedAmount))
                                                                    .AddColumn("PAYMENT_AMOUNT", oTxn.PaymentAmount - (dTransferedAmount))
                                                                Else
                                                                    .AddColumn("BASE_AMOUNT", oTxn.BaseAmount - Currency.Round(dTransferedAmount / oTxn.Xrate, BaseCurrency))
                                                                    .AddColumn("PAYMENT_AMOUNT", oTxn.PaymentAmount - Currency.Round(dTransferedAmount / oTxn.Xrate, BaseCurrency))
                                                                End If
                                                                .AddColumn("PAYMENT_XRATE", oTxn.ReceiptInfo.Xrate)
                                                                ' String values are passed already quoted, as with
                                                                ' the other string columns built in this file, while
                                                                ' numbers go in raw.
                                                                .AddColumn("PAYMENT_CURRENCY_CODE", QuoteString(oTxn.ReceiptInfo.CurrencyCode))
                                                                .AddCondition(String.Format("FAR_TXN_NO='{0}'", oTxn.ARTransactionNumber))
                                                            End With
                                                            oRequestSet.Add(oRequest)

                                                            ' Only the first matching type 9 transaction of each
                                                            ' line is reduced, so the transferred amount is not
                                                            ' subtracted twice.
                                                            Exit For
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        Next
                                    End If
                                End If

                            Next
                        End If
                    End If
                End If
            End If

            Return oRequestSet

        End Function

        ''' <summary>
        ''' Returns the line of the most recent card payment distribution whose line status is C, or
        ''' Nothing if the latest such line found is never cancelled.
        ''' </summary>
        Private Function GetLastCancelledLine() As API.OrderInfo.IOrderDetail
            Dim x As Integer
            Dim oCancelledLine As API.OrderInfo.IOrderDetail = Nothing

            ' Sorting Txn Collection in DESC order and iterating from beginning.
            Dim oTxnList As List(Of API.Core.IBusinessObject) = Transactions.GetSortedList("ChangedOn", ComponentModel.ListSortDirection.Descending)
            If oTxnList IsNot Nothing AndAlso oTxnList.Count > 0 Then
                Dim oTxn As API.AccountingInfo.IARTransaction
                For x = 0 To oTxnList.Count - 1                     ' Moving in defualt DESC sort order on purpose
                    ' Each list element must be the concrete ARTransaction type, or DirectCast
                    ' throws.
                    oTxn = DirectCast(oTxnList(x), CALNENIX.API.Base.AccountingInfo.ARTransaction)
                    If StringsEqual(oTxn.TransactionTypeCodeString, "9") Then
                        If oTxn.ReceiptInfo IsNot Nothing Then
                            If oTxn.ReceiptInfo.ReceiptNumber > 0 Then
                                If oTxn.BaseAmount = 0 Then         ' If the txn is a payment distribution
                                    ' A distribution whose line is not in Details gives Nothing
                                    ' here, and the search continues.
                                    oCancelledLine = Details.FindObject("OrderLineNumber", oTxn.OrderLineNumber)
                                    If oCancelledLine IsNot Nothing AndAlso StringsEqual(oCancelledLine.LineStatusCodeString, "C") Then
                                        Exit For                      ' Oh Yeahhhhh!!!!! we need to deal With this cancelation since txn sorted in desc order
                                    End If
                                    ' Cleared so that a non-cancelled match is not returned if the
                                    ' loop runs to the end.
                                    oCancelledLine = Nothing
                                End If
                            End If
                        End If
                    End If
                Next
            End If
            Return oCancelledLine
        End Function

        ''' <summary>
        ''' Two receipts count as the same card only when both have a PRE-AUTH answer and all four
        ''' fields match: account number, expiration date, merchant id and payment handler. A
        ''' missing answer collection or PRE-AUTH entry on either side gives False.
        ''' </summary>
        Private Function CheckWhetherPaymentReceivedThroughSameCreditCard(ByVal SourceReceiptInfo As API.AccountingInfo.IARReceipt, ByVal TargetReceiptInfo As API.AccountingInfo.IARReceipt) As Boolean

            If SourceReceiptInfo.CreditCardReqAnswers IsNot Nothing AndAlso TargetReceiptInfo.CreditCardReqAnswers IsNot Nothing Then
                Dim oCreditCardReqAnswer As API.CreditCardInfo.ICreditCardReqAnswer = SourceReceiptInfo.CreditCardReqAnswers.FindObject("ReqTypeCode", "PRE-AUTH")
                Dim oPaymentCreditCardReqAnswer As API.CreditCardInfo.ICreditCardReqAnswer = TargetReceiptInfo.CreditCardReqAnswers.FindObject("ReqTypeCode", "PRE-AUTH")
                If oCreditCardReqAnswer IsNot Nothing AndAlso oPaymentCreditCardReqAnswer IsNot Nothing Then
                    If StringsEqual(oCreditCardReqAnswer.CCAcctNumber, oPaymentCreditCardReqAnswer.CCAcctNumber) _
                    AndAlso oCreditCardReqAnswer.CCExpirationDate = oPaymentCreditCardReqAnswer.CCExpirationDate _
                    AndAlso StringsEqual(oCreditCardReqAnswer.MerchantId, oPaymentCreditCardReqAnswer.MerchantId) _
                    AndAlso StringsEqual(oCreditCardReqAnswer.PaymentHandler, oPaymentCreditCardReqAnswer.PaymentHandler) Then
                        Return True
                    End If
                End If
            End If

            Return False
        End Function

#End Region

#Region " Add_usp_TransferAmountToSplitLine_Requests "

        ''' <summary>
        ''' Runs only when a split line or an alternate edition transfer exists. It adds receipt
        ''' transfer calls for each new detail that was split from another line (SplitFromLineNumber
        ''' above 0).
        ''' </summary>
        Private Sub Add_usp_TransferAmountToSplitLine_Requests(ByRef oRequestSet As RequestSet)

            If Me._SplitLineExists OrElse Me._TransferedToAlternateEditionExists Then
                For Each oDetail As CALNENIX.API.OrderInfo.IOrderDetail In Me.Details
                    If oDetail.SplitFromLineNumber > 0 AndAlso oDetail.IsNewObjectFlag Then
                        GenerateStoreProcedureCallToTransferReceipt(oRequestSet, oDetail)
                    End If
                Next ' oDetail

            End If

        End Sub

        ''' <summary>
        ''' Adds the receipt transfer call and, when the line has payment schedules, two scheduled
        ''' payment calls. The order is the transfer first, then the source line, then the new line.
        ''' </summary>
        Private Sub GenerateStoreProcedureCallToTransferReceipt(ByRef oRequestSet As RequestSet, ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail)
            Dim sbCall As StringBuilder = New StringBuilder
            Dim CancelDate As Date
            With sbCall
                .Clear()
                ' The batch declares the two output variables itself, so the procedure's error
                ' number and message stay inside this single request text.
                .Append("DECLARE @op_ErrorNo int, @op_ErrorMessage varchar(2000) EXEC usp_TransferAmountToSplitLine 'ORD001', ")
                ' ToShortDateString uses the current culture's short date pattern, so the text the
                ' procedure receives follows that culture.
                .Append(QuoteString(oDetail.OrderDate.ToShortDateString))
                .Append("," & QuoteString(Me.OrderNumber))          ' Transfering To Order Number
                ' Line numbers are passed as quoted strings, the source line before the new line.
                .Append("," & QuoteString(oDetail.SplitFromLineNumber.ToString))
                .Append("," & QuoteString(oDetail.OrderLineNumber.ToString))
                .Append(", @op_ErrorNo OUTPUT, @op_ErrorMessage OUTPUT")
            End With

            Dim oRequest As New SimpleRequest("usp_TransferAmountToSplitLine", sbCall.ToString)
            oRequestSet.Add(oRequest)

            '==================================================================================
            '   Now create/update the scheduled payment records
            '----------------------------------------------------------------------------------
            If oDetail.PaymentSchedules.Count > 0 Then

                ' With no due date (Date.MinValue) the order date is used; otherwise the day
                ' before the due date, e.g. a due date D gives D minus one day.
                If oDetail.DueDate = Date.MinValue Then
                    CancelDate = oDetail.OrderDate
                Else
                    CancelDate = oDetail.DueDate.AddDays(-1)
                End If

                ' Both calls share the same date and the new line's AddedBy user; the source line
                ' is processed before the new line.
                oRequest = New SimpleRequest("usp_CreateUpdateScheduledPayments1", GetCreateUpdateScheduledPayments_SP_SQL(oDetail.SplitFromLineNumber, CancelDate, oDetail.AddedBy))
                oRequestSet.Add(oRequest)

                oRequest = New SimpleRequest("usp_CreateUpdateScheduledPayments2", GetCreateUpdateScheduledPayments_SP_SQL(oDetail.OrderLineNumber, CancelDate, oDetail.AddedBy))
                oRequestSet.Add(oRequest)
            End If
        End Sub

        ''' <summary>
        ''' Builds an EXEC with the order number, the quoted line number, an empty string, the date,
        ''' a code, the user and 0.
        ''' </summary>
        Private Function GetCreateUpdateScheduledPayments_SP_SQL(ByVal LineNumber As Integer, ByVal DueDate As Date, ByVal User As String) As String
            Dim sbSQL As StringBuilder = New StringBuilder
            With sbSQL
                .Clear()
                .Append("EXEC usp_CreateUpdateScheduledPayments ")
                .Append(QuoteString(Me.OrderNumber))
                .Append("," & QuoteString(LineNumber.ToString))
                .Append(", ''")
                .Append(", " & QuoteString(DueDate.ToShortDateString))
                ' The code is ORD001 when an alternate edition transfer exists and INV200
                ' otherwise.
                If _TransferedToAlternateEditionExists Then
                    .Append(", ORD001, ")
                Else
                    .Append(", INV200, ")
                End If
                .Append(QuoteString(User))
                .Append(", 0")
            End With
            Return sbSQL.ToString
        End Function

#End Region

#Region " Update_MTG_PRODUCT_CapacityOnOrderProduction "

        ''' <summary>
        ''' Collects capacity update requests for meeting lines whose capacity override flag is set;
        ''' returns Nothing when no such line exists.
        ''' </summary>
        Private Function UpdateCommandForMeetingCapaciaty() As IRequestSet
            Dim oRequestSet As IRequestSet = Nothing
            For Each od As API.OrderInfo.IOrderDetail In Me.Details
                If od.IsMeetingCapacityOverriden AndAlso StringsEqual(od.Subsystem, "MTG") Then
                    If oRequestSet Is Nothing Then oRequestSet = New RequestSet
                    oRequestSet.Add(GetCommandForMeetingUpdate(od))
                    ' Clearing the flag right after building the request keeps a second call from
                    ' adding the same capacity increase again.
                    od.IsMeetingCapacityOverriden = False
                End If
            Next
            Return oRequestSet
        End Function
        ''' <summary>
        ''' This function is used to update Receipt bill to customer if all the txn's of a receipt are cancelled.
        ''' </summary>
        Private Function UpdateReceiptBillTo(ByVal receipt As API.AccountingInfo.IARReceipt) As Boolean
            ' True when this order has no type 1, 3 or 9 transactions on the receipt, or when all
            ' of them bill the order's own bill-to customer. False as soon as one bills a
            ' different master or sub customer.
            Dim IsCancelledOrNotExist As Boolean = False
            Dim transaction As API.AccountingInfo.IARTransaction = Nothing
            Dim transactions As API.AccountingInfo.IARTransactions = Nothing
            transaction = Nothing
            ' A fresh collection is filled from the database, so the result reflects stored
            ' transactions rather than unsaved ones on this order.
            transactions = Me.GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions")
            With transactions
                .Filter.Add("OrderNumber", QueryOperatorEnum.Equal, Me.OrderNumber)
                .Filter.Add("ReceiptNumber", receipt.ReceiptNumber)
                .Filter.Add("TransactionTypeCode", QueryOperatorEnum.In, "1,3,9")
                .Fill()
                If .Count = 0 Then
                    IsCancelledOrNotExist = True
                ElseIf .Count > 0 Then
                    For Each transaction In transactions
                        ' For example, an order billed to master 100 sub 0 with one transaction
                        ' billed to 100 sub 1 gives False.
                        If transaction.BillMasterCustomerId <> Me.BillMasterCustomerId OrElse transaction.BillSubCustomerId <> Me.BillSubCustomerId Then
                            IsCancelledOrNotExist = False
                            Exit For
                        Else
                            IsCancelledOrNotExist = True
                        End If
                    Next
                End If
            End With
            Return IsCancelledOrNotExist
        End Function
        ''' <summary>
        ''' Returns, without adding it to any set, an update pointing the receipt's bill-to at this
        ''' order's bill master and sub customer.
        ''' </summary>
        Private Function AddBillCustomerChangeRequest(ByVal receipt As API.AccountingInfo.IARReceipt) As UpdateRequest
            Dim request As UpdateRequest = New UpdateRequest
            With request
                .TableName = "FAR_RECEIPT"
                .AddColumn("BILL_MASTER_CUSTOMER_ID", Common.Functions.QuoteString(BillMasterCustomerId))
                .AddColumn("BILL_SUB_CUSTOMER_ID", BillSubCustomerId)
                .AddCondition(String.Format("RECEIPT_NO={0}", receipt.ReceiptNumber))
            End With
            Return request
        End Function


        ''' <summary>
        ''' Loads the meeting product and raises its capacity just enough to fit this line's
        ''' quantity. Returns Nothing when the quantity already fits.
        ''' </summary>
        Private Function GetCommandForMeetingUpdate(ByVal oDetail As API.OrderInfo.IOrderDetail) As IRequestSet
            Dim ci As API.MeetingInfo.IMeetingProduct
            Dim cis As API.MeetingInfo.IMeetingProducts
            Dim oRequestSet As IRequestSet = Nothing
            Dim oRequest As UpdateRequest = Nothing
            cis = Me.GetCollection(NamespaceEnum.MeetingInfo, "MeetingProducts")
            cis.Fill(oDetail.ProductId)
            ' Takes the first product filled for the line's ProductId, so at least one row must
            ' exist.
            ci = cis(0)

            If oDetail.OrderQuantity + ci.Registrations > ci.Capacity Then
                Dim incrementSize As Integer
                ' For example, capacity 100, registrations 95 and quantity 10 give an increase of
                ' 5 and a new capacity of 105, equal to registrations plus quantity.
                incrementSize = oDetail.OrderQuantity + ci.Registrations - ci.Capacity
                oRequest = New UpdateRequest
                oRequestSet = New RequestSet
                With oRequest
                    .TableName = "MTG_PRODUCT"
                    .AddColumn("CAPACITY", ci.Capacity + incrementSize)
                    .AddCondition(String.Format("PRODUCT_ID='{0}'", oDetail.ProductId))
                End With
                oRequestSet.Add(oRequest)
            End If
            Return oRequestSet
        End Function
#End Region

#End Region

#End Region

    End Class

End Namespace
