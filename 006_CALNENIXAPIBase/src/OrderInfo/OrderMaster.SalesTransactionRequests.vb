' Builds the SQL requests that an order save adds to a request set to create, delete or annotate
' rows in the FAR_TXN financial transaction table. AddSalesTransactionRequests decides from the
' order and line object states what to queue: sales transactions, memo transactions, comment
' updates and deletion of deferred rows. It uses IsSalesTransactionRequired and
' CommandForDeletingDeferredTxn to help build those requests. IgnoreBatchInTXN and
' getOrderLineSalesDate pick a transaction date and decide whether the financial batch of the org
' and org unit applies. Much of the logic compares each line's current values with its original
' DataRow version, so it must run before those row changes are accepted.
Imports System.Text
Imports CALNENIX.API.Enumerations

Imports CALNENIX.API.Base.Converters
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Common
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.BillingInfo
Imports CALNENIX.API.ARInfo
Imports CALNENIX.API.AccountingInfo

Namespace OrderInfo

#Region "OrderMaster"

    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region "Create Transaction Requests"

        ''' <summary>
        ''' Adds the requests that create the financial transactions of the order
        ''' </summary>
        ''' <param name="oRequestSet">Request set that receives the requests</param>
        Private Sub AddSalesTransactionRequests(ByRef oRequestSet As DataAccess.RequestSet)
            ' A new order gets one order-level request, while an existing order is handled line by
            ' line. Requests are added in loop order, so within a line a sales transaction is
            ' always queued before any memo or comment update.
            Dim sr As DataAccess.SimpleRequest
            ' Set only when the IsSalesTransactionRequired path queues a sales transaction for the
            ' current line. The payment-schedule checks read it to avoid queuing that line's sales
            ' transaction a second time.
            Dim SalesTxnCreated As Boolean = False

            If Me.ObjectState = Enumerations.BusinessObjectState.Added Then
                ' The Count check keeps Details(0) from failing on an order with no lines. Only
                ' the first line's TransferFromOrder decides the "YES"/"NO" transfer flag for the
                ' whole order.
                If Details.Count > 0 AndAlso Details(0).TransferFromOrder.Length > 0 Then
                    ' "NULL" is passed as the line number, which marks this as an order-level
                    ' transaction.
                    sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction("NULL", "", "YES"))
                Else
                    sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction("NULL", "", "NO"))
                End If

                oRequestSet.Add(sr)

            Else
                For Each Detail As IOrderDetail In Details
                    ' Reset for each line so that a sales transaction queued for one line does not
                    ' suppress the schedule check on the next.
                    SalesTxnCreated = False

                    ' A line qualifies in two ways. It can be added or modified while not in line
                    ' status C or R and not in fulfil status TSO. Or it can be modified and either
                    ' have a transfer-to order with an original status other than C, or have an
                    ' ActualSpaceCreditAmount that differs from its original value.
                    If ((Detail.ObjectState = Enumerations.BusinessObjectState.Added OrElse Detail.ObjectState = Enumerations.BusinessObjectState.Modified) AndAlso (Not StringsEqual(Detail.LineStatusCodeString, "C") AndAlso Not StringsEqual(Detail.LineStatusCodeString, "R") AndAlso Not StringsEqual(Detail.FulfillStatusCodeString, "TSO"))) OrElse
                        (Detail.ObjectState = Enumerations.BusinessObjectState.Modified AndAlso ((Detail.TransferToOrder.Length > 0 AndAlso Not StringsEqual(Detail.SourceRow.Item("Line_Status_Code", DataRowVersion.Original), "C")) OrElse (Detail.GetOriginalPropertyValue("ActualSpaceCreditAmount") <> Detail.ActualSpaceCreditAmount))) Then

                        If Detail.ObjectState = Enumerations.BusinessObjectState.Modified Then
                            ' Code added for create the sales transaction against the order line which has the invoice number changes
                            If IsSalesTransactionRequired(Detail) Then
                                ' The invoice number comes from the original row version, so the
                                ' transaction is tied to the invoice the line had before this
                                ' edit.
                                sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction(Detail.OrderLineNumber.ToString, Convert.ToString(Detail.SourceRow.Item("INVOICE_NO", DataRowVersion.Original)), "NO"))
                                oRequestSet.Add(sr)
                                SalesTxnCreated = True
                            End If

                            ' Deferred rows are deleted only when the line has no payment
                            ' schedules and its pay frequency changed from a non-empty,
                            ' non-IMMEDIATE value to IMMEDIATE. For example, MONTHLY to IMMEDIATE
                            ' qualifies, but a blank value to IMMEDIATE does not.
                            If Detail.PaymentSchedules.Count = 0 AndAlso Not String.IsNullOrEmpty(Detail.GetOriginalPropertyValue("PayFrequencyCode")) AndAlso Not StringsEqual(Detail.GetOriginalPropertyValue("PayFrequencyCode"), "IMMEDIATE") AndAlso StringsEqual(Detail.PayFrequencyCodeString, "IMMEDIATE") Then
                                ' The helper returns a StringBuilder, so ToString turns it into
                                ' the command text.
                                sr = New DataAccess.SimpleRequest("Deleting Deferred Transactions", CommandForDeletingDeferredTxn(Detail.OrderLineNumber.ToString).ToString)
                                oRequestSet.Add(sr)
                            End If
                        Else
                            ' Within this branch the line is always Added. A line transferred from
                            ' another order gets the "YES" transfer flag.
                            If Detail.ObjectState = Enumerations.BusinessObjectState.Added AndAlso Detail.TransferFromOrder.Length > 0 Then
                                sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction(Detail.OrderLineNumber.ToString, "", "YES"))
                            Else
                                sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction(Detail.OrderLineNumber.ToString, "", "NO"))
                            End If
                            oRequestSet.Add(sr)
                        End If

                        ' A memo is created when the base adjustment changed. It is skipped in one
                        ' case: the negative-total flag is off, the line is not P now or
                        ' originally, and it has a posted invoice.
                        If Detail.ObjectState = Enumerations.BusinessObjectState.Modified AndAlso Detail.BaseAdjustment <> CDec(Detail.SourceRow.Item("Base_Adjustment", DataRowVersion.Original)) AndAlso
                            Not (Detail.IsNegativeBaseTotalAdjusted = False AndAlso
                                Not Detail.LineStatusCodeString = "P" AndAlso
                                Not Detail.InvoiceNumber = "" AndAlso
                                Detail.InvoicePostedFlag = True AndAlso
                                Not Convert.ToString(Detail.SourceRow.Item("Line_Status_Code", DataRowVersion.Original)) = "P") Then
                            ''Create Memo Transaction
                            Dim sCommentForAdjustment As String

                            If Detail.IsNegativeBaseTotalAdjusted = False Then
                                ' The amount is the change, not the new total. For example, an
                                ' original adjustment of 100 and a new one of 150 give 50.
                                Dim sAdjAmount As Decimal = Detail.BaseAdjustment - Detail.SourceRow.Item("Base_Adjustment", DataRowVersion.Original)
                                sCommentForAdjustment = "Adjustment: "
                                ' The "#,###0.00" format groups thousands and keeps two decimals,
                                ' so 1234.5 becomes "1,234.50" and the comment reads "Adjustment:
                                ' 1,234.50 - " followed by the user's text.
                                sCommentForAdjustment &= Format(Math.Round(sAdjAmount, 2), "#,###0.00").ToString & " - " & Detail.CommentsForAdjustment
                            Else
                                Dim sComments As String = "Price Change from {0} to {1}"
                                ' When the negative-total flag is set, the memo records the old
                                ' and new base unit price instead, for example "Price Change from
                                ' 10.00 to 8.50".
                                sCommentForAdjustment = String.Format(sComments, Format(Math.Round(Detail.SourceRow.Item("Base_Unit_Price", DataRowVersion.Original), 2), "#,###0.00").ToString, Format(Math.Round(Detail.BaseUnitPrice, 2), "#,###0.00").ToString)
                            End If

                            ' The comment is cut to its first 100 characters, so long user text is
                            ' truncated and not rejected.
                            If sCommentForAdjustment.Length > 100 Then
                                sCommentForAdjustment = sCommentForAdjustment.Substring(0, 100)
                            End If
                            ' The invoice number and date are passed only for a line in status A
                            ' that has an invoice. Otherwise the memo gets an empty invoice and no
                            ' date.
                            If Detail.LineStatusCodeString = "A" And Detail.InvoiceNumber.Length > 0 Then
                                sr = New DataAccess.SimpleRequest("Create Memo Transaction", CommandForMemoTransaction(Detail.OrderLineNumber, sCommentForAdjustment, Detail.InvoiceNumber, Detail.InvoiceDate))
                            Else
                                sr = New DataAccess.SimpleRequest("Create Memo Transaction", CommandForMemoTransaction(Detail.OrderLineNumber, sCommentForAdjustment, "", Nothing))
                            End If

                            oRequestSet.Add(sr)
                            ' The flag is cleared after use so that a later save builds the memo
                            ' comment from the amount again, not as a price change.
                            Detail.IsNegativeBaseTotalAdjusted = False

                        Else

                            'Only should proceed with a memo if there are comments for the adjustment

                            If Detail.CommentsForAdjustment IsNot Nothing AndAlso Detail.CommentsForAdjustment.Length > 0 Then
                                ' The comment is written to the newest transaction of type 6 for
                                ' this order, found as the one with the highest far_txn_no.
                                Dim sb As New StringBuilder
                                With sb
                                    .Append("update far_txn ")
                                    .Append("       set comments=")
                                    .Append(QuoteString(Detail.CommentsForAdjustment))
                                    .Append("       where far_txn_no=")

                                    .Append("(select max(far_txn_no) from far_txn where order_no=")
                                    .Append(QuoteString(Me.OrderNumber))
                                    .Append("and txn_type_code='6')")
                                End With
                                sr = New DataAccess.SimpleRequest("Update comments for adjustment", sb.ToString())
                                oRequestSet.Add(sr)
                            End If

                        End If

                        ' This is skipped when a sales transaction was already queued for the line
                        ' on the IsSalesTransactionRequired path. Otherwise one added or modified
                        ' schedule is enough to queue a sales transaction.
                        If Detail.PaymentSchedules.Count > 0 And SalesTxnCreated = False Then
                            Dim bNewModiSch As Boolean = False

                            For Each ps As IOrderPaymentSchedule In Detail.PaymentSchedules
                                If ps.ObjectState = Enumerations.BusinessObjectState.Added OrElse ps.ObjectState = Enumerations.BusinessObjectState.Modified Then
                                    bNewModiSch = True
                                    Exit For
                                End If
                            Next

                            If bNewModiSch = True Then
                                sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction(Detail.OrderLineNumber.ToString, "", "NO"))

                                oRequestSet.Add(sr)
                            End If
                        End If
                    Else
                        ' Unchanged lines still need a transaction when only their payment
                        ' schedules were edited. Cancelled lines (C) are excluded. SalesTxnCreated
                        ' is always False here because nothing in this iteration has set it.
                        If Detail.ObjectState = Enumerations.BusinessObjectState.Unchanged AndAlso Not StringsEqual(Detail.LineStatusCodeString, "C") AndAlso Detail.PaymentSchedules.Count > 0 And SalesTxnCreated = False Then

                            Dim bNewModiSch As Boolean = False

                            ' The loop stops at the first new or changed schedule, so at most one
                            ' request is queued per line.
                            For Each ps As IOrderPaymentSchedule In Detail.PaymentSchedules
                                If ps.ObjectState = Enumerations.BusinessObjectState.Added OrElse ps.ObjectState = Enumerations.BusinessObjectState.Modified Then
                                    bNewModiSch = True
                                    Exit For
                                End If
                            Next

                            If bNewModiSch = True Then
                                sr = New DataAccess.SimpleRequest("Create Sales Transaction", CommandForSalesTransaction(Detail.OrderLineNumber.ToString, "", "NO"))
                                oRequestSet.Add(sr)
                            End If

                        End If
                    End If


                Next Detail
            End If

        End Sub

        ''' <summary>
        ''' Builds a DELETE that removes this order line's type 9 transactions that have no receipt
        ''' number. The caller turns the returned builder into a string.
        ''' </summary>
        Private Function CommandForDeletingDeferredTxn(ByVal OrderLineNumber As String) As StringBuilder
            Dim sCurDate As String = String.Empty
            Dim sCurDateTime As String = String.Empty
            sCurDate = App.ServerDateTime.Date.ToShortDateString
            sCurDateTime = App.ServerDateTime.ToString

            Dim sb As New StringBuilder
            With sb
                .Append("DELETE FROM FAR_TXN ")
                .Append(" WHERE ORDER_NO = ")
                .Append(QuoteString(OrderNumber))
                .Append(" AND ORDER_LINE_NO = ")
                ' Val turns the text line number into a number, so "3" is written as 3 with no
                ' quotes.
                .Append(Val(OrderLineNumber))
                .Append(" AND TXN_TYPE_CODE = '9' AND RECEIPT_NO IS NULL")
            End With

            Return sb
        End Function


        ''' <summary>
        ''' Returns True as soon as any monitored amount, status code or (in some cases) quantity on
        ''' the line differs from its original DataRow value, and False when none differ.
        ''' </summary>
        Private Function IsSalesTransactionRequired(ByVal oDetail As CALNENIX.API.OrderInfo.IOrderDetail) As Boolean

            Dim result As Boolean = False
            Dim strPropertyName As String

            For Each oColumn As IValuePropertyInfo In oDetail.Schema.ValueProperties
                strPropertyName = oColumn.Name

                Select Case strPropertyName
                    Case "BaseUnitPrice", "BaseExtendedAmount", "BaseShipAmount",
                        "BaseCancellationAmount", "BaseTaxAmount", "BaseUnitDiscount",
                        "BaseTotalAmount", "BaseShipTaxAmount", "BaseSalesTaxAmount",
                        "BaseCouponAmount", "BaseVatTaxAmount", "BaseSpaceCreditAmount",
                        "BaseTradeForServiceAmount"

                        ' An original DBNull counts as 0. For example, an original DBNull and a
                        ' current 0 count as unchanged, while an original DBNull and a current 25
                        ' return True.
                        If IIf(oColumn.GetOriginalColumnValue(oDetail.SourceRow) Is DBNull.Value, 0, oColumn.GetOriginalColumnValue(oDetail.SourceRow)) <> oColumn.GetColumnValue(oDetail.SourceRow) Then
                            result = True
                            Exit For
                        End If
                    Case "ActualUnitPrice", "ActualExtendedAmount", "ActualShipAmount",
                        "ActualCancellationAmount", "ActualTaxAmount", "ActualUnitDiscount",
                        "ActualTotalAmount", "ActualShipTaxAmount", "ActualSalesTaxAmount",
                        "ActualCouponAmount", "ActualVatTaxAmount", "ActualSpaceCreditAmount",
                        "ActualTradeForServiceAmount"

                        If IIf(oColumn.GetOriginalColumnValue(oDetail.SourceRow) Is DBNull.Value, 0, oColumn.GetOriginalColumnValue(oDetail.SourceRow)) <> oColumn.GetColumnValue(oDetail.SourceRow) Then
                            result = True
                            Exit For
                        End If
                    Case "LineStatusCode", "FulfillStatusCode"
                        ' Status codes compare with an empty string in place of DBNull, so a
                        ' status first set from DBNull to "A" counts as a change.
                        If IIf(oColumn.GetOriginalColumnValue(oDetail.SourceRow) Is DBNull.Value, "", oColumn.GetOriginalColumnValue(oDetail.SourceRow)) <> oColumn.GetColumnValue(oDetail.SourceRow) Then
                            result = True
                            Exit For
                        End If
                    Case "OrderQuantity"

                        ' Quantity matters only for an INV line of type IC, or for a non-INV line
                        ' with a positive base unit discount. Every other line skips the quantity
                        ' check.
                        If Utilities.StringsEqual(oDetail.Subsystem, "INV") AndAlso Utilities.StringsEqual(oDetail.LineTypeCodeString, "IC") Then

                        ElseIf Not Utilities.StringsEqual(oDetail.Subsystem, "INV") AndAlso oDetail.BaseUnitDiscount > 0 Then

                        Else
                            Continue For
                        End If

                        If IIf(oColumn.GetOriginalColumnValue(oDetail.SourceRow) Is DBNull.Value, 0, oColumn.GetOriginalColumnValue(oDetail.SourceRow)) <> oColumn.GetColumnValue(oDetail.SourceRow) Then
                            result = True
                            Exit For
                        End If

                End Select
            Next

            Return result
        End Function

        'Ticket ID:41506 
        'Ignore the batch information while creating far txn
        'if no financial batch is defined

        Private Function IgnoreBatchInTXN(ByRef txnDate As Date, Optional ByVal OrderLineNumber As String = "NULL") As Boolean

            ' Returns True when the financial batch should be left out, and also sets txnDate
            ' through ByRef. When no batch exists for the org and org unit, the result is always
            ' True, and a line-level call sets txnDate to the line's sales date, or to Nothing if
            ' that date has passed.
            If Not [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                ' For an order-level call ("NULL"), txnDate is left as the caller passed it.
                If Not Utilities.StringsEqual(OrderLineNumber, "NULL") Then
                    'CMP ID: 41506
                    'Set sales Date in FAR transaction
                    txnDate = getOrderLineSalesDate(Convert.ToInt16(OrderLineNumber))
                    ' Ignore the sales date if the sales date in the past
                    If (txnDate < App.ServerDateTime.Date) Then
                        txnDate = Nothing
                    End If

                End If
                Return True
            End If

            'Check whether line number is empty that mean it is regarding sales transactions with order level

            If OrderLineNumber = "NULL" Then
                ' Details(0) is read without a count check, so an added order is expected to have
                ' at least one line. A transferred order skips the batch unless the batch type is
                ' ADJUSTMENT.
                If ObjectState = Enumerations.BusinessObjectState.Added AndAlso Details(0).TransferFromOrder.Length > 0 And Not [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
                    Return True
                End If

                ' Other order-level transactions are dated on the batch date and use the batch.
                txnDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate

                Return False

            End If

            ' Convert.ToInt32 fails on text that is not numeric, so callers must pass a real line
            ' number here.
            Dim oDetail As IOrderDetail = DirectCast(Me.Details.FindObject("OrderLineNumber", Convert.ToInt32(OrderLineNumber)), IOrderDetail)

            ' A modified line uses the batch and its date in three cases: its original status was
            ' P, it originally had no invoice, or it has just moved to fulfil status S.
            If oDetail.ObjectState = Enumerations.BusinessObjectState.Modified Then
                If Convert.ToString(oDetail.SourceRow.Item("line_status_code", DataRowVersion.Original)) = "P" OrElse Convert.ToString(oDetail.SourceRow.Item("INVOICE_NO", DataRowVersion.Original)) = "" OrElse (Convert.ToString(oDetail.SourceRow.Item("fulfill_status_code", DataRowVersion.Original)) <> oDetail.FulfillStatusCodeString AndAlso oDetail.FulfillStatusCodeString = "S") Then
                    txnDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate

                    Return False
                End If
            End If

            ' Convert.ToInt16 throws an overflow error for line numbers above 32767. If the batch
            ' date is on or after the sales date, the batch date is used. Otherwise txnDate keeps
            ' the sales date and the result is True.
            If oDetail.ObjectState = Enumerations.BusinessObjectState.Added AndAlso oDetail.TransferFromOrder.Length = 0 Then
                txnDate = getOrderLineSalesDate(Convert.ToInt16(OrderLineNumber))
                If [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate >= txnDate Then
                    txnDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
                    Return False
                End If


            ElseIf oDetail.ObjectState = Enumerations.BusinessObjectState.Modified OrElse oDetail.TransferFromOrder.Length > 0 Then
                ' For example, a batch date of the 15th, a sales date of the 12th and a server
                ' date of the 14th give a past sales date, so txnDate becomes Nothing. A batch
                ' date of the 10th leaves the 12th in place.
                txnDate = getOrderLineSalesDate(Convert.ToInt16(OrderLineNumber))
                If [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate < txnDate Then
                Else
                    If txnDate < App.ServerDateTime.Date Then
                        txnDate = Nothing
                    End If
                End If
                ' Only an ADJUSTMENT batch is used here, and txnDate keeps the sales date or
                ' Nothing and is not replaced by the batch date.
                If [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
                    Return False
                End If
            ElseIf oDetail.ObjectState = Enumerations.BusinessObjectState.Modified OrElse oDetail.TransferFromOrder.Length = 0 Then
                ' This branch is reached only by a line that is neither modified nor transferred
                ' and was not handled as Added above. An ADJUSTMENT batch is used for such a line
                ' if it originally had an invoice.
                If Convert.ToString(oDetail.SourceRow.Item("INVOICE_NO", DataRowVersion.Original)).Length > 0 Then
                    If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso StringsEqual([Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper(), "ADJUSTMENT") Then
                        txnDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate

                        Return False
                    End If
                End If

            End If

            ' Every case not matched above leaves the batch out and keeps whatever txnDate was set
            ' along the way.
            Return True

        End Function
        'Get sales date for Order line transactions.
        Private Function getOrderLineSalesDate(ByVal OrderLineNumber As Integer) As DateTime

            ' Returns the date of the first type 4 transaction on the matching line. If there is
            ' no such line or transaction, the function ends without a Return and yields the
            ' default DateTime, which any batch date is on or after.
            Dim oDetail As IOrderDetail

            For Each oDetail In Details
                If oDetail.OrderLineNumber = OrderLineNumber Then
                    Dim oTxn As IARTransaction
                    For Each oTxn In oDetail.OrderTransactions
                        ' Type codes are compared as exact, case-sensitive strings.
                        If oTxn.TransactionTypeCodeString = "4" Then
                            Return oTxn.TransactionDate
                        End If
                    Next
                End If
            Next

        End Function

#End Region 'Create Transaction Obj Requests

    End Class

#End Region

End Namespace
