' Works out how much of an order's posted receivables can be moved from one order, or one order
' line, to another, for a receipt being edited. XferPopulateOrderFromInfo totals the source
' order's AR transactions by category, relative to this receipt's ReceiptNumber. It calls
' XferPopulateOrderFromXrate to fix the source currency and rate before rounding. It then fills
' the Xfer* From and To properties: balances, amounts available for transfer, and converted
' amounts. XferPopulateOrderToXrate resolves the target order's currency and rate the same way,
' with blank fallbacks, and none of the shown methods calls it.
Option Strict On
Option Explicit On


Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.Enumerations

Namespace AccountingInfo
    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

#Region " Variables "
#End Region

#Region "Transfer Methods"
#Region "Helper routines (Private)"
        ''' <summary>
        ''' Reads ReceiptNumber, CurrencyCode, Xrate and XferTransferMode from the receipt, plus the
        ''' target order's XferTo* values, which it does not set itself. All of these must be
        ''' current before the call.
        ''' </summary>
        Private Sub XferPopulateOrderFromInfo()
            ' Running totals: t* sums sales-type rows, c* sums rows on this receipt, o* sums rows
            ' on other receipts, and *Copy* sums type "9" copied deposit rows. *Amount takes
            ' PaymentAmount in receipt currency, *TransAmount takes ActualAmount and *BaseAmount
            ' takes BaseAmount.
            Dim tActualAmount As Decimal = 0
            Dim tBaseAmount As Decimal = 0
            Dim cReceiptAmount As Decimal = 0
            Dim cReceiptBaseAmount As Decimal = 0
            Dim cReceiptTransAmount As Decimal = 0
            Dim oReceiptAmount As Decimal = 0
            Dim oReceiptBaseAmount As Decimal = 0
            Dim oReceiptTransAmount As Decimal = 0
            Dim cReceiptCopyAmount As Decimal = 0
            Dim cReceiptCopyBaseAmount As Decimal = 0
            Dim cReceiptCopyTransAmount As Decimal = 0
            Dim oReceiptCopyBaseAmount As Decimal = 0
            Dim oReceiptCopyTransAmount As Decimal = 0
            Dim ARTransactions As IARTransactions = Nothing
            Dim ARTransaction As IARTransaction
            Dim OrderBalances As IOrderBalanceViewList

            ' The line filter is added only for a nonzero line number, so 0 means the whole order.
            ARTransactions = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
            Dim pc As IARTransactions
            pc = ARTransactions
            pc.Filter.Add("OrderNumber", XferOrderNumberFrom)
            If XferOrderLineNumberFrom <> 0 Then pc.Filter.Add("OrderLineNumber", CStr(XferOrderLineNumberFrom))
            pc.Fill()
            ' With no AR rows the method returns here, before any Xfer* property is touched, so
            ' values from an earlier call remain.
            If pc.Count <= 0 Then Return
            pc = Nothing

            ' Any code other than 1-7 or 9 adds nothing, as does a type "9" row whose
            ' ReceiptNumber is 0 or less.
            For Each ARTransaction In ARTransactions
                If XferOrderLineNumberFrom <> 0 Then
                    ' This re-checks the line even though the query already filtered on it; rows
                    ' for other lines are skipped silently.
                    If XferOrderLineNumberFrom = ARTransaction.OrderLineNumber Then
                        If ARTransaction.TransactionTypeCodeString = "4" OrElse ARTransaction.TransactionTypeCodeString = "5" OrElse ARTransaction.TransactionTypeCodeString = "6" Then 'Sales or Sales Tax or Freight Tax should be negative
                            tActualAmount += ARTransaction.ActualAmount
                            tBaseAmount += ARTransaction.BaseAmount
                        ElseIf ARTransaction.TransactionTypeCodeString = "7" Then
                            Continue For 'ignore discount, it will be included in Sales Amount
                        Else
                            If CALNENIX.Common.Utilities.StringsEqual(ARTransaction.TransactionTypeCodeString, "9") AndAlso (ARTransaction.ReceiptNumber = ReceiptNumber) Then 'Copied record for deposit so it is non-editable
                                cReceiptCopyAmount += ARTransaction.PaymentAmount
                                cReceiptCopyBaseAmount += ARTransaction.BaseAmount
                                cReceiptCopyTransAmount += ARTransaction.ActualAmount
                            ElseIf CALNENIX.Common.Utilities.StringsEqual(ARTransaction.TransactionTypeCodeString, "9") AndAlso (ARTransaction.ReceiptNumber > 0) AndAlso (ARTransaction.ReceiptNumber <> ReceiptNumber) Then 'Copied record for deposit and link to the sending receipt so it is non-editable
                                cReceiptCopyAmount += ARTransaction.PaymentAmount
                                oReceiptCopyBaseAmount += ARTransaction.BaseAmount
                                oReceiptCopyTransAmount += ARTransaction.ActualAmount
                            Else
                                ' Payment-type codes 1, 2 and 3 are split by receipt: rows on this
                                ' receipt go to c*, and rows on any other receipt go to o*.
                                If ARTransaction.ReceiptNumber.ToString.Length > 0 Then
                                    If ARTransaction.TransactionTypeCodeString = "1" OrElse ARTransaction.TransactionTypeCodeString = "2" OrElse ARTransaction.TransactionTypeCodeString = "3" Then
                                        If ARTransaction.ReceiptNumber = ReceiptNumber Then 'include on this receipt
                                            cReceiptAmount += ARTransaction.PaymentAmount
                                            cReceiptTransAmount += ARTransaction.ActualAmount
                                            cReceiptBaseAmount += ARTransaction.BaseAmount
                                            Continue For
                                        End If
                                    End If
                                    If ARTransaction.TransactionTypeCodeString = "1" OrElse ARTransaction.TransactionTypeCodeString = "2" OrElse ARTransaction.TransactionTypeCodeString = "3" Then
                                        If ARTransaction.ReceiptNumber <> ReceiptNumber Then 'Orig. Receipt 
                                            oReceiptAmount += ARTransaction.PaymentAmount
                                            oReceiptBaseAmount += ARTransaction.BaseAmount
                                            oReceiptTransAmount += ARTransaction.ActualAmount
                                        End If
                                    End If
                                Else
                                    If ARTransaction.TransactionTypeCodeString = "1" OrElse ARTransaction.TransactionTypeCodeString = "2" OrElse ARTransaction.TransactionTypeCodeString = "3" Then
                                        oReceiptAmount += ARTransaction.PaymentAmount
                                        oReceiptBaseAmount += ARTransaction.BaseAmount
                                        oReceiptTransAmount += ARTransaction.ActualAmount
                                    End If
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Whole-order path: the classification is the same as the line path above. The
                    ' Continue For statements only cut the remaining tests short.
                    If ARTransaction.TransactionTypeCodeString = "4" OrElse ARTransaction.TransactionTypeCodeString = "5" OrElse ARTransaction.TransactionTypeCodeString = "6" Then 'Sales or Sales Tax or Freight Tax should be negative
                        tActualAmount += ARTransaction.ActualAmount
                        tBaseAmount += ARTransaction.BaseAmount
                        Continue For
                    ElseIf ARTransaction.TransactionTypeCodeString = "7" Then
                        Continue For 'ignore discount, it will be included in Sales Amount
                    Else
                        If CALNENIX.Common.Utilities.StringsEqual(ARTransaction.TransactionTypeCodeString, "9") AndAlso (ARTransaction.ReceiptNumber = ReceiptNumber) Then 'Copied record for deposit so it is non-editable
                            cReceiptCopyAmount += ARTransaction.PaymentAmount
                            cReceiptCopyBaseAmount += ARTransaction.BaseAmount
                            cReceiptCopyTransAmount += ARTransaction.ActualAmount
                            Continue For
                        ElseIf CALNENIX.Common.Utilities.StringsEqual(ARTransaction.TransactionTypeCodeString, "9") AndAlso (ARTransaction.ReceiptNumber > 0) AndAlso (ARTransaction.ReceiptNumber <> ReceiptNumber) Then 'Copied record for deposit and link to the sending receipt so it is non-editable
                            cReceiptCopyAmount += ARTransaction.PaymentAmount
                            oReceiptCopyBaseAmount += ARTransaction.BaseAmount
                            oReceiptCopyTransAmount += ARTransaction.ActualAmount
                            Continue For
                        Else
                            If ARTransaction.ReceiptNumber.ToString.Length > 0 Then
                                If ARTransaction.TransactionTypeCodeString = "1" OrElse ARTransaction.TransactionTypeCodeString = "2" OrElse ARTransaction.TransactionTypeCodeString = "3" Then
                                    If ARTransaction.ReceiptNumber = ReceiptNumber Then 'include on this receipt
                                        cReceiptAmount += ARTransaction.PaymentAmount
                                        cReceiptTransAmount += ARTransaction.ActualAmount
                                        cReceiptBaseAmount += ARTransaction.BaseAmount
                                        Continue For
                                    End If
                                End If
                                If ARTransaction.TransactionTypeCodeString = "1" OrElse ARTransaction.TransactionTypeCodeString = "2" OrElse ARTransaction.TransactionTypeCodeString = "3" Then
                                    If ARTransaction.ReceiptNumber <> ReceiptNumber Then 'Orig. Receipt 
                                        oReceiptAmount += ARTransaction.PaymentAmount
                                        oReceiptBaseAmount += ARTransaction.BaseAmount
                                        oReceiptTransAmount += ARTransaction.ActualAmount
                                        Continue For
                                    End If
                                End If
                            Else
                                If ARTransaction.TransactionTypeCodeString = "1" OrElse ARTransaction.TransactionTypeCodeString = "2" OrElse ARTransaction.TransactionTypeCodeString = "3" Then
                                    oReceiptAmount += ARTransaction.PaymentAmount
                                    oReceiptBaseAmount += ARTransaction.BaseAmount
                                    oReceiptTransAmount += ARTransaction.ActualAmount
                                    Continue For
                                End If
                            End If
                        End If
                    End If
                End If
            Next ARTransaction

            With Me

                ' This view is used only for the display names. AllowPaymentFlag "Y" limits it to
                ' payable rows, so an order without such rows shows blank names.
                OrderBalances = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), IOrderBalanceViewList)
                With OrderBalances
                    .Filter.Add("OrderNumber", XferOrderNumberFrom)
                    .Filter.Add("AllowPaymentFlag", "Y")
                    If XferOrderLineNumberFrom <> 0 Then .Filter.Add("OrderLineNumber", CStr(XferOrderLineNumberFrom))
                    .Fill()
                End With

                ' This must run before the rounding below, because that rounding uses
                ' XferFromOrderCurrencyCode.
                XferPopulateOrderFromXrate()

                If OrderBalances IsNot Nothing AndAlso OrderBalances.Count > 0 Then
                    XferFromShipToName = OrderBalances(0).ShipLabelName
                    XferFromBillToName = OrderBalances(0).BillLabelName
                    ' The product description is refreshed only for a single line; in whole-order
                    ' mode it keeps its previous value.
                    If XferOrderLineNumberFrom <> 0 Then XferFromProductDesc = OrderBalances(0).Description
                Else
                    XferFromShipToName = ""
                    XferFromBillToName = ""
                    XferFromProductDesc = ""
                End If

                XferFromSalesAmt = tActualAmount
                ' Each amount is rounded for its currency, then formatted to two decimals and
                ' parsed back. For example, 1234.567 becomes "1,234.57" and then 1234.57.
                XferFromSalesAmt = CDec(Format(Currency.Round(XferFromSalesAmt, XferFromOrderCurrencyCode), "#,###0.00"))

                XferFromThisReceiptAmt = cReceiptTransAmount
                ' Unlike the other From amounts, this one is rounded with the receipt's own
                ' CurrencyCode.
                XferFromThisReceiptAmt = CDec(Format(Currency.Round(XferFromThisReceiptAmt, CurrencyCode), "#,###0.00"))

                XferFromOtherReceiptsAmt = oReceiptTransAmount
                XferFromOtherReceiptsAmt = CDec(Format(Currency.Round(XferFromOtherReceiptsAmt, XferFromOrderCurrencyCode), "#,###0.00"))

                XferFromDeferredCCAmount = cReceiptCopyTransAmount
                XferFromDeferredCCAmount = CDec(Format(Currency.Round(XferFromDeferredCCAmount, XferFromOrderCurrencyCode), "#,###0.00"))

                XferFromOtherReceiptsDeferredCCAmt = oReceiptCopyTransAmount
                XferFromOtherReceiptsDeferredCCAmt = CDec(Format(Currency.Round(XferFromOtherReceiptsDeferredCCAmt, XferFromOrderCurrencyCode), "#,###0.00"))

                ' The order balance is the signed sum of all five totals. For example, sales -100,
                ' this receipt 30 and other receipts 20 give -50.
                XferFromOrderBalanceAmt = XferFromSalesAmt _
                                        + (XferFromThisReceiptAmt _
                                        + XferFromOtherReceiptsAmt _
                                        + XferFromDeferredCCAmount _
                                        + XferFromOtherReceiptsDeferredCCAmt)
                XferFromOrderBalanceAmt = CDec(Format(Currency.Round(XferFromOrderBalanceAmt, XferFromOrderCurrencyCode), "#,###0.00"))

                ' In ORDER or LINE mode only what this receipt collected, plus its deferred
                ' copies, is offered for transfer, whatever the order balance is.
                If XferTransferMode = "ORDER" OrElse XferTransferMode = "LINE" Then
                    XferFromAvailForTransferAmt = CDec(-XferFromThisReceiptAmt)
                    XferFromAvailForTransferAmt = CDec(Format(Currency.Round(XferFromAvailForTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
                    XferFromTransferAmt = XferFromAvailForTransferAmt
                    XferFromTransferAmt = CDec(Format(Currency.Round(XferFromTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
                    ' These keep this receipt's amounts in receipt currency, sign-flipped, so the
                    ' To side can convert them later.
                    XferCollectedAmountInReceiptCurrency = -1 * cReceiptAmount
                    XferDeferredAmountInReceiptCurrency = -1 * cReceiptCopyAmount
                    XferAmountInReceiptCurrency = XferCollectedAmountInReceiptCurrency + XferDeferredAmountInReceiptCurrency

                    ' In this mode the deferred copies move too. For example,
                    ' XferFromDeferredCCAmount -10 makes 10 available.
                    XferFromDeferredCCAvailForTransferAmt = CDec(Format(Currency.Round(-XferFromDeferredCCAmount, XferFromOrderCurrencyCode), "#,###0.00"))
                    XferFromDeferredCCTransferAmt = XferFromDeferredCCAvailForTransferAmt
                    XferFromDeferredCCTransferAmt = CDec(Format(Currency.Round(XferFromDeferredCCTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))

                    ' For example, balance -50, transfer 30 and deferred transfer 10 give -10.
                    XferFromBalanceAfterXferAmt = XferFromOrderBalanceAmt + XferFromTransferAmt + XferFromDeferredCCTransferAmt
                    XferFromBalanceAfterXferAmt = CDec(Format(Currency.Round(XferFromBalanceAfterXferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
                Else
                    ' In other modes only a negative balance can be transferred, and its full size
                    ' is offered: -50 makes 50 available, so the balance after the transfer is 0.
                    If XferFromOrderBalanceAmt < 0 Then
                        XferFromAvailForTransferAmt = CDec(XferFromOrderBalanceAmt * -1)
                        XferFromAvailForTransferAmt = CDec(Format(Currency.Round(XferFromAvailForTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
                        ' This writes the backing field directly; the value is the negated
                        ' base-currency total of sales and all receipts.
                        _XferFromTransferBaseAmount = CDec(-1 * (tBaseAmount + cReceiptBaseAmount + oReceiptBaseAmount))
                        ' The sales base total is scaled by the receipt's Xrate and the payment
                        ' totals are added. For example, tBase -100, Xrate 1.25, cReceipt 40 and
                        ' oReceipt 20 give -(-125 + 60) = 65.
                        XferAmountInReceiptCurrency = CDec(-1 * ((tBaseAmount * Xrate) + (cReceiptAmount + oReceiptAmount)))
                    Else
                        ' A zero or positive balance leaves nothing to move, so the available
                        ' amount, the receipt-currency amount and the base amount are all zeroed.
                        XferFromAvailForTransferAmt = 0
                        XferFromAvailForTransferAmt = CDec(Format(Currency.Round(XferFromAvailForTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
                        XferAmountInReceiptCurrency = 0
                        XferAmountInReceiptCurrency = CDec(Format(Currency.Round(XferAmountInReceiptCurrency, CurrencyCode), "#,###0.00"))
                        _XferFromTransferBaseAmount = 0
                    End If

                    XferFromTransferAmt = XferFromAvailForTransferAmt
                    XferFromTransferAmt = CDec(Format(Currency.Round(XferFromTransferAmt, XferFromOrderCurrencyCode), "#,###0.00"))
                    XferFromBalanceAfterXferAmt = XferFromOrderBalanceAmt + XferFromTransferAmt
                    XferFromBalanceAfterXferAmt = CDec(Format(Currency.Round(XferFromBalanceAfterXferAmt, XferFromOrderCurrencyCode), "#,###0.00"))

                    ' Deferred copies never move in this mode.
                    XferFromDeferredCCAvailForTransferAmt = 0
                    XferFromDeferredCCTransferAmt = 0
                End If

                ' The To side is filled only for a named target whose balance is nonzero. In modes
                ' other than ORDER and LINE, XferCollectedAmountInReceiptCurrency is not set by
                ' this method, so its earlier value is used.
                If XferOrderNumberTo IsNot Nothing AndAlso _
                   XferOrderNumberTo.Length > 0 AndAlso _
                   XferToOrderBalanceAmt <> 0 Then

                    ' Matching currencies move the receipt-currency amounts unchanged, and this
                    ' branch applies no rounding.
                    If XferToOrderCurrencyCode = CurrencyCode Then
                        XferToTransferAmt = -XferCollectedAmountInReceiptCurrency
                        XferToDeferredCCTransferAmt = -XferDeferredAmountInReceiptCurrency
                    Else
                        ' The amount is converted out of the receipt's rate into the target
                        ' order's rate. For example, 100 / 2 * 1.5 = 75. A target rate of 0, which
                        ' is set for mixed-rate orders, yields 0, and a receipt Xrate of 0 raises
                        ' DivideByZeroException.
                        XferToTransferAmt = ((-XferCollectedAmountInReceiptCurrency) / Xrate) * XferToOrderXrate
                        XferToTransferAmt = CDec(Format(Currency.Round(.XferToTransferAmt, XferToOrderCurrencyCode), "#,###0.00"))

                        XferToDeferredCCTransferAmt = (-XferDeferredAmountInReceiptCurrency / Xrate) * XferToOrderXrate
                        XferToDeferredCCTransferAmt = CDec(Format(Currency.Round(.XferToDeferredCCTransferAmt, XferToOrderCurrencyCode), "#,###0.00"))
                    End If

                    ' This is the target balance after both the collected and the deferred
                    ' transfers, rounded in the target currency.
                    XferToBalanceAfterTransferAmt = CDec(Format(Currency.Round(XferToOrderBalanceAmt + XferToTransferAmt + XferToDeferredCCTransferAmt, XferToOrderCurrencyCode), "#,###0.00"))
                End If
            End With

        End Sub

        ''' <summary>
        ''' Sets XferFromOrderCurrencyCode, XferFromOrderXrate and XferFromOrderXrateDate from the
        ''' source order. It prefers the selected line, then the first detail checked against the
        ''' others, and finally the receipt's own values when the order is not found.
        ''' </summary>
        Private Sub XferPopulateOrderFromXrate()
            Dim OrderMasters As IOrderMasters = Nothing
            Dim OrderDetail As IOrderDetail = Nothing
            Dim i As Integer
            OrderMasters = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
            With OrderMasters
                .Fill(XferOrderNumberFrom)
            End With
            If OrderMasters IsNot Nothing AndAlso OrderMasters.Count > 0 Then
                ' If a line number is given but no detail has it, OrderDetail stays Nothing and
                ' the whole-order logic below is used instead.
                If XferOrderLineNumberFrom <> 0 Then OrderDetail = DirectCast(OrderMasters(0).Details.FindObject("OrderLineNumber", XferOrderLineNumberFrom), IOrderDetail)
                If OrderDetail IsNot Nothing Then
                    XferFromOrderCurrencyCode = OrderDetail.CurrencyCode
                    XferFromOrderXrate = OrderDetail.Xrate
                    XferFromOrderXrateDate = OrderDetail.XrateDate
                Else
                    XferFromOrderCurrencyCode = OrderMasters(0).Details(0).CurrencyCode
                    XferFromOrderXrate = OrderMasters(0).Details(0).Xrate
                    XferFromOrderXrateDate = OrderMasters(0).Details(0).XrateDate

                    'O.K., OrderXrate is default value for all transactions, but there may be others that have
                    'different xrates. First find out if there are multiple currencies. If so, only set the XferFromOrderCurrencyCode if they are all the same

                    For i = 1 To OrderMasters(0).Details.Count - 1
                        ' The rate test comes first, so currency is compared only on details whose
                        ' rate matches the running value. For example, first detail USD at 1 and
                        ' second EUR at 1.1 gives rate 0 with the code left as USD. Once the rate
                        ' is 0, every later detail with a nonzero rate compares unequal.
                        If OrderMasters(0).Details(i).Xrate <> XferFromOrderXrate Then
                            XferFromOrderXrate = 0
                        ElseIf OrderMasters(0).Details(i).CurrencyCode <> XferFromOrderCurrencyCode Then
                            XferFromOrderCurrencyCode = ""
                        End If
                    Next i

                End If
            Else
                ' An order that is not found falls back to the receipt's own currency, rate and
                ' date, so the From rounding still has a code.
                XferFromOrderCurrencyCode = CurrencyCode
                XferFromOrderXrate = Xrate
                XferFromOrderXrateDate = XrateDate
            End If
        End Sub

        ''' <summary>
        ''' Sets XferToOrderCurrencyCode, XferToOrderXrate and XferToOrderXrateDate from the target
        ''' order. It uses the same rules as XferPopulateOrderFromXrate, with the same line fallback
        ''' and the same order of rate-before-currency checks.
        ''' </summary>
        Private Sub XferPopulateOrderToXrate()
            Dim OrderMasters As IOrderMasters = Nothing
            Dim OrderDetail As IOrderDetail = Nothing
            Dim i As Integer
            OrderMasters = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)

            With OrderMasters
                .Fill(XferOrderNumberTo)
            End With

            If OrderMasters IsNot Nothing AndAlso OrderMasters.Count > 0 Then
                If XferOrderLineNumberTo <> 0 Then OrderDetail = DirectCast(OrderMasters(0).Details.FindObject("OrderLineNumber", XferOrderLineNumberTo), IOrderDetail)
                If OrderDetail IsNot Nothing Then
                    XferToOrderCurrencyCode = OrderDetail.CurrencyCode
                    XferToOrderXrate = OrderDetail.Xrate
                    XferToOrderXrateDate = OrderDetail.XrateDate
                Else
                    XferToOrderCurrencyCode = OrderMasters(0).Details(0).CurrencyCode
                    XferToOrderXrate = OrderMasters(0).Details(0).Xrate
                    XferToOrderXrateDate = OrderMasters(0).Details(0).XrateDate
                    ' As on the From side, a rate mismatch zeroes XferToOrderXrate, which makes
                    ' the converted To amounts in XferPopulateOrderFromInfo come out as 0.
                    For i = 1 To OrderMasters(0).Details.Count - 1
                        If OrderMasters(0).Details(i).Xrate <> XferToOrderXrate Then
                            XferToOrderXrate = 0
                        ElseIf OrderMasters(0).Details(i).CurrencyCode <> XferToOrderCurrencyCode Then
                            XferToOrderCurrencyCode = ""
                        End If
                    Next i
                End If
            Else
                ' Unlike the From side, a missing target order blanks the currency, zeroes the
                ' rate and clears the date instead of borrowing the receipt's values.
                XferToOrderCurrencyCode = ""
                XferToOrderXrate = 0
                XferToOrderXrateDate = Nothing
            End If

        End Sub

#End Region

#End Region

    End Class
End Namespace
