' Extends the generated accounts-receivable receipt with property setters that reshape card data
' as it is stored, a Validate override that runs the receipt's checks in a fixed order, and
' routines that attach order lines to the receipt as payment transactions. Order lines arrive from
' a balance view, an order detail, or a database query, and every path goes through
' AddOrderLineInfoToReceipt, which appends a filled-in transaction to Transactions. The callers
' then zero the unapplied and deposit amounts and set ActualAmount to the rounded billed total
' from ReceiptDetails. Validate keeps state across calls in _PayorChangeRecord and reads
' _BeforeAuthorizingCreditCard. It also toggles the CCReference schema read-only flags around the
' base validation.
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.ItemInfo
Namespace AccountingInfo
    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

        '''<summary>CountryCode</summary>
        Public Overrides Property CCCountryCode As String
            Get
                Return MyBase.CCCountryCode
            End Get
            Set(ByVal Value As String)

                ' This branch runs only when no country is stored yet and the new value is exactly
                ' "USA" (the comparison is case-sensitive). It keeps any city, state and postal
                ' code already entered and locks city and state.
                If String.IsNullOrEmpty(MyBase.CCCountryCode) AndAlso String.Equals(Value, "USA") Then
                    MyBase.CCCountryCode = Value
                    MyBase.ReadOnly("CCCity") = String.Equals(CCCountryCode, "USA")
                    MyBase.ReadOnly("CCState") = String.Equals(CCCountryCode, "USA")
                ElseIf Not String.Equals(MyBase.CCCountryCode, Value) Then
                    ' Any other real change, including from empty to a non-USA country or from
                    ' "USA" to anything, unlocks the fields and clears state, city and postal
                    ' code. Assigning the value already stored does nothing.
                    MyBase.ReadOnly("CCCity") = False
                    MyBase.ReadOnly("CCState") = False
                    MyBase.CCState = String.Empty
                    MyBase.CCCity = String.Empty
                    MyBase.CCPostalCode = String.Empty
                    ' The country is stored before the read-only flags are recomputed, because the
                    ' flags read CCCountryCode through the getter. The new value therefore decides
                    ' whether city and state are locked again.
                    MyBase.CCCountryCode = Value
                    'TABP 486
                    MyBase.ReadOnly("CCCity") = String.Equals(CCCountryCode, "USA")
                    MyBase.ReadOnly("CCState") = String.Equals(CCCountryCode, "USA")
                    '/TABP 486
                End If
            End Set
        End Property

        Public Overrides Property CCExpirationDate As Date
            Get
                Return MyBase.CCExpirationDate
            End Get
            Set(value As Date)
                ' Any real date is moved to the last day of its month: the first of the month,
                ' plus one month, minus one day. For example, a day in a 30-day month becomes the
                ' 30th, and the time of day is dropped. Date.MinValue is kept as is, as the "no
                ' date" marker.
                If value <> Date.MinValue Then
                    Dim dt As Date = New Date(value.Year, value.Month, 1)
                    dt = dt.AddMonths(1)
                    dt = dt.AddDays(-1)
                    value = dt
                End If
                MyBase.CCExpirationDate = value
            End Set
        End Property

        Public Overrides Property SessionID As String
            Get
                ' An empty session id falls back to ReceiptNumber and is cached from then on. A
                ' later change to ReceiptNumber is not picked up unless the field is set to empty
                ' again.
                If String.IsNullOrEmpty(_SessionID) Then
                    _SessionID = (ReceiptNumber)
                End If
                Return _SessionID
            End Get
            Set(value As String)
                _SessionID = Value
            End Set
        End Property

        Public Overrides Property POSTrackData As String
            Get
                Return MyBase.POSTrackData
            End Get
            Set(value As String)
                ' Non-empty track data is Blowfish-encrypted before it is stored, so the getter
                ' returns the encrypted form. Null and empty values are stored unchanged.
                If Not String.IsNullOrEmpty(value) Then value = Encryption.Encrypt(value, Enumerations.Cryptography.EncyryptionAlgorithms.Blowfish)
                MyBase.POSTrackData = value
            End Set
        End Property

        ''' <summary>
        ''' Clears or raises issues in order, runs base validation with CCReference unlocked, then
        ''' takes one of two routes. An update that completes the receipt only gets the EFT check
        ''' and returns early. Every other receipt gets the batch, amount, card, authorization and
        ''' payor-history checks.
        ''' </summary>
        Public Overrides Sub Validate()
            ' Asserting False clears these two card-of-record issues at the start of every
            ' validation pass.
            CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(False, Me)
            ChangeReceiptTypeToCreditCardOfRecordIssue.Assert(False, Me, "")

            ' The pending card issue is cleared only when the receipt is neither a card nor a
            ' PayPal receipt, or its status is not "P". Otherwise it is left in place until the
            ' assertion further down decides it again.
            If Not (CreditCardFlag OrElse IsPayPalReceipt) OrElse Not Utilities.StringsEqual(Me.ReceiptStatusCodeString, "P") Then
                If ValidationIssues.Contains(CannotSavePendingCreditCardReceipt.GetKey(Me)) Then CannotSavePendingCreditCardReceipt.Assert(False, Me)
            End If

            'SOCR71000441 : We must allow Credit Card query Page to view Reference Number 
            Schema.Item("CCReference").IsReadOnly.OnInsert = False
            ' CCReference is writable on insert and update only while MyBase.Validate runs, so the
            ' base schema checks accept a reference value. It is locked again immediately
            ' afterwards.
            Schema.Item("CCReference").IsReadOnly.OnUpdate = False

            MyBase.Validate()

            'SOCR71000441 : Reset the Property Read - Only status to TRUE after validation is performed for the receipt
            Schema.Item("CCReference").IsReadOnly.OnInsert = True
            Schema.Item("CCReference").IsReadOnly.OnUpdate = True

            'Checking only if receipt is EFT 680 Approved the  Status is changed to Complete (C) 
            'Checking effective 11 days (deault value) from the Receipt details are added - EFT680-681 clear issue
            If (Me.ObjectState = BusinessObjectState.Update AndAlso Me.SourceRow("receipt_status_code", DataRowVersion.Original) <> "C") And Me.ReceiptStatusCodeString = "C" Then
                ' Applies to an existing receipt whose status moves to "C" from any other original
                ' status. The limit is the AddedOn date plus the organization unit's
                ' EFT681ResultWaitDays. For example, with a wait of 11 days, a receipt added on
                ' day 1 has a limit of day 12.
                Dim EnforceReverselimit As DateTime = Me.AddedOn.Date.AddDays(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId).EFT681ResultWaitDays)

                ' The issue is raised only for application "EFT680" while the server date is still
                ' before that limit.
                EFTReceiptIssue.Assert(Me.Application = "EFT680" AndAlso [Global].App.ServerDateTime.Date < EnforceReverselimit, Me, "reverse", "reversed", Me.AddedOn, EnforceReverselimit)
                ' Returning here skips the batch, amount, expiration, card, payor-history and
                ' contact-field checks below.
                Return
            Else
                If Me.IsNewObjectFlag Then
                    ValidateBatch()
                End If

                NegativeReceiptAmountIssue.Assert(IsNegativeReceiptAmountExists, Me)

                ' The expiration date counts as valid unless it is checked. It is checked only for
                ' card receipts with a date set, and only when the receipt is new, its original
                ' date was blank, or the date has changed. An unchanged stored date is not
                ' re-checked on update.
                Dim IsCreditCardExpirationDateValid As Boolean = True
                If Me.CreditCardFlag Then
                    If Me.CCExpirationDate <> Nothing Then
                        If Me.IsNewObjectFlag OrElse Convert.ToString(Functions.NVLString(Me.SourceRow("CC_EXPIRATION_DATE", DataRowVersion.Original))).Length = 0 OrElse Me.SourceRow("CC_EXPIRATION_DATE", DataRowVersion.Original) <> Me.CCExpirationDate Then
                            IsCreditCardExpirationDateValid = CreditCardInterface.IsExpirationDateValid(Me.CCExpirationDate)
                        End If
                    End If
                End If
                InvalidExpirationDateIssue.Assert(Not IsCreditCardExpirationDateValid, Me)

                ' A failed-authorization issue left from an earlier pass is removed before
                ' ValidateCreditCard, so it does not stay if the card now passes.
                If Me.ValidationIssues.Contains(CreditCardAuthorizationFailedIssue.GetKey(Me)) Then
                    Me.ValidationIssues.Remove(CreditCardAuthorizationFailedIssue.GetKey(Me))
                End If
                ValidateCreditCard()

                ValidateCVV()

                ' While _BeforeAuthorizingCreditCard is set, this block is skipped: receipt
                ' checks, the deferred-amount reset, pre-settled authorization and the
                ' pending-status check.
                If Not _BeforeAuthorizingCreditCard Then
                    IsValidReceipt()
                    ' Deferred amounts and transaction types are reset in every case except one.
                    ' That case is an existing receipt whose credit-card flag and receipt type
                    ' code have both changed from their original values.
                    If (Not Me.IsNewObjectFlag AndAlso Not Utilities.StringsEqual(Me.SourceRow("CREDIT_CARD_FLAG", DataRowVersion.Original), Me.SourceRow("CREDIT_CARD_FLAG", DataRowVersion.Current)) AndAlso Not Utilities.StringsEqual(Me.SourceRow("RECEIPT_TYPE_CODE", DataRowVersion.Original), Me.SourceRow("RECEIPT_TYPE_CODE", DataRowVersion.Current))) Then
                    Else
                        ResetDeferredAmountAndTransctionTypes() 'TABP384
                    End If

                    'Validating the Active Credit Card exists only if Receipt type is of Pay On Site and exists Credit Card Flag
                    If (Me.CreditCardFlag OrElse Me.IsPayPalReceipt) Then
                        ' For pre-settled card or PayPal receipts, this looks for an existing SALE
                        ' answer for this session, batch and the highest request-answer id.
                        ' Authorization runs only when no answer is found, so the same sale is not
                        ' authorized twice.
                        If Me.IsPreSettled Then 'Battery recharge and credit card sale validation
                            If CreditCardInterface.GetCreditCardRequestAnswer(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, 0, 0, "SALE", String.Empty, "Y", SessionID, Me.Batch, Me.MaxRequestAnswerId()) Is Nothing Then
                                AuthorizeCreditCard()
                            Else
                                'Nothing to do now, as CC has been already authorized/sold.  'TASFS 3049
                            End If
                        End If
                    End If

                    ' Raised when a card or PayPal receipt still has status "P" after any
                    ' authorization attempted above.
                    CannotSavePendingCreditCardReceipt.Assert((Me.CreditCardFlag OrElse Me.IsPayPalReceipt) AndAlso Utilities.StringsEqual(Me.ReceiptStatusCodeString, "P"), Me)

                End If
            End If

            ' For an existing receipt, one payor-history record is created when the master or sub
            ' customer changes. It is removed again if both revert. _PayorChangeRecord survives
            ' between Validate calls, so there is never more than one pending record.
            If Not IsNewObjectFlag Then

                If (Me.IsPropertyValueChanged("MasterCustomerId") OrElse Me.IsPropertyValueChanged("SubCustomerId")) AndAlso _PayorChangeRecord Is Nothing Then
                    _PayorChangeRecord = Me.PayorChangeHistory.AddNew()
                ElseIf Not (Me.IsPropertyValueChanged("MasterCustomerId") OrElse Me.IsPropertyValueChanged("SubCustomerId")) AndAlso _PayorChangeRecord IsNot Nothing Then
                    Me.PayorChangeHistory.Remove(_PayorChangeRecord)
                    _PayorChangeRecord = Nothing
                End If
                ' The record's fields are refreshed on every pass, so it always holds the original
                ' payor and the latest new payor.
                If _PayorChangeRecord IsNot Nothing Then
                    _PayorChangeRecord.ReceiptNumber = ReceiptNumber
                    _PayorChangeRecord.OriginalPayorMasterCustomerId = Me.GetOriginalPropertyValue("MasterCustomerId")
                    _PayorChangeRecord.OriginalPayorSubCustomerId = Me.GetOriginalPropertyValue("SubCustomerId")
                    _PayorChangeRecord.NewPayorMasterCustomerId = MasterCustomerId
                    _PayorChangeRecord.NewPayorSubCustomerId = (SubCustomerId)
                End If
            End If

            ' A new eCheck receipt in a batch whose payment handler is "VERISIGN" must have an
            ' email address.
            Me.ValidationIssues.Assert(Me.IsNewObjectFlag AndAlso Me.BatchDetailInfo IsNot Nothing AndAlso _
                                       Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN" AndAlso _
                                       Me.IsEcheckReceipt AndAlso String.IsNullOrEmpty(Me.EmailAddress), _
                                       New BusinessObjectPropertyMissingIssue(Me, "EmailAddress"))

            ' Under the same conditions a phone number is required. Non-digits are stripped first,
            ' so a value made only of punctuation or spaces counts as missing.
            Me.ValidationIssues.Assert(Me.IsNewObjectFlag AndAlso Me.BatchDetailInfo IsNot Nothing AndAlso _
                                       Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN" AndAlso _
                                       Me.IsEcheckReceipt AndAlso _
                                       String.IsNullOrEmpty(Text.RegularExpressions.Regex.Replace(Me.PhoneNumber, "[^\d]", String.Empty)), _
                                       New BusinessObjectPropertyMissingIssue(Me, "PhoneNumber"))

            ' A new PayPal receipt that belongs to a batch must carry a PayPal transaction id.
            Me.ValidationIssues.Assert(Me.IsNewObjectFlag AndAlso _
                                       Me.BatchDetailInfo IsNot Nothing AndAlso _
                                       Me.IsPayPalReceipt AndAlso _
                                       String.IsNullOrEmpty(Me.PaypalTransactionId), _
                                       New BusinessObjectPropertyMissingIssue(Me, "PaypalTransactionId"))

        End Sub

        ''' <summary>
        ''' The base row is built first, so the switch/solo properties and the authorize-task flag
        ''' are set on a complete row.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetSwitchSoloProperties()

            ShowAuthorizeCreditCardTask = True
        End Sub

#Region "Add Order Balance View Line"

        ''' <summary>
        ''' Lines whose AllowPaymentFlag is False are ignored. For the rest, a transaction is
        ''' created and linked to a new receipt detail. The receipt amount then becomes the rounded
        ''' billed total, with nothing left unapplied or on deposit.
        ''' </summary>
        Private Function AddOrderLineToPayWithReceipt_OB(ByVal orderBalanceView As IOrderBalanceView) As Boolean
            If orderBalanceView.AllowPaymentFlag Then
                Dim ArTran As IARTransaction = AddOrderLineInfoToReceipt(orderBalanceView.OrderNumber, orderBalanceView.OrderLineNumber, _
                                                                         orderBalanceView.BillMasterCustomerId, orderBalanceView.BillSubCustomerId, _
                                                                         orderBalanceView.ShipMasterCustomerId, orderBalanceView.ShipSubCustomerId, _
                                                                         orderBalanceView.Subsystem, orderBalanceView.ProductId, _
                                                                         orderBalanceView.InvoiceNumber, orderBalanceView.InvoiceDate, _
                                                                         orderBalanceView.FulfillStatusCodeString, orderBalanceView.ExchangeRate, _
                                                                         orderBalanceView.ExchangeRateDate, orderBalanceView.CurrencyCodeString, _
                                                                         orderBalanceView.InvoicePostedFlag, orderBalanceView.TaxRatio, _
                                                                         orderBalanceView.ActualBalanceAmount)

                ReceiptDetails.CreateNewReceiptDetail(ArTran, orderBalanceView)

                UnappliedAmount = 0
                ActualDepositAmount = 0
                ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount, CurrencyCode)
            End If
        End Function

        ''' <summary>
        ''' Same flow for an order detail. Here the bill-to customer comes from OrderMaster and the
        ''' due amount is the line balance.
        ''' </summary>
        Private Function AddOrderLineToPayWithReceipt_OB(ByVal OrderDetail As IOrderDetail) As Boolean
            If OrderDetail.AllowPaymentFlag Then
                Dim ArTran As IARTransaction = AddOrderLineInfoToReceipt(OrderDetail.OrderNumber, OrderDetail.OrderLineNumber, _
                                                                         OrderDetail.OrderMaster.BillMasterCustomerId, OrderDetail.OrderMaster.BillSubCustomerId, _
                                                                         OrderDetail.ShipMasterCustomerId, OrderDetail.ShipSubCustomerId, _
                                                                         OrderDetail.Subsystem, OrderDetail.ProductId, _
                                                                         OrderDetail.InvoiceNumber, OrderDetail.InvoiceDate, _
                                                                         OrderDetail.FulfillStatusCodeString, OrderDetail.Xrate, _
                                                                         OrderDetail.XrateDate, OrderDetail.CurrencyCode, _
                                                                         OrderDetail.InvoicePostedFlag, OrderDetail.TaxRatio, _
                                                                         OrderDetail.LineBalanceAmount)

                ReceiptDetails.CreateNewReceiptDetail(ArTran, OrderDetail)

                UnappliedAmount = 0
                ActualDepositAmount = 0
                ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount, CurrencyCode)
            End If

        End Function

#End Region

        ''' <summary>
        ''' Unlike the private overloads, this one adds the line whatever its AllowPaymentFlag, does
        ''' not create a receipt detail itself, and always returns True.
        ''' </summary>
        Public Overrides Function AddOrderLineToPayWithReceipt(oDetail As IOrderDetail) As Boolean
            AddOrderLineInfoToReceipt(oDetail.OrderNumber, oDetail.OrderLineNumber, _
                                                         oDetail.OrderMaster.BillMasterCustomerId, oDetail.OrderMaster.BillSubCustomerId, _
                                                         oDetail.ShipMasterCustomerId, oDetail.ShipSubCustomerId, _
                                                         oDetail.Subsystem, oDetail.ProductId, _
                                                         oDetail.InvoiceNumber, oDetail.InvoiceDate, _
                                                         oDetail.FulfillStatusCodeString, oDetail.Xrate, _
                                                         oDetail.XrateDate, oDetail.CurrencyCode, _
                                                         oDetail.InvoicePostedFlag, oDetail.TaxRatio, oDetail.LineBalanceAmount)

            'Reset ReceiptDetail cache
            Me._IReceiptDetails = Nothing

            ' Zeroing the unapplied and deposit amounts makes the whole receipt amount equal the
            ' billed total, rounded by the receipt's currency rules.
            UnappliedAmount = 0
            ActualDepositAmount = 0
            ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount, CurrencyCode)
            Return True
        End Function


        ''' <summary>
        ''' Adds Order Line information to AR Receipt's Transaction
        ''' </summary>
        Private Function AddOrderLineInfoToReceipt(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer, _
                                                       ByVal BillMasterCustomerId As String, ByVal BillSubCustomerId As Integer, _
                                                       ByVal ShipMasterCustomerId As String, ByVal ShipSubCustomerId As Integer, _
                                                       ByVal Subsystem As String, ByVal ProductId As Long, _
                                                       ByVal InvoiceNumber As String, ByVal InvoiceDate As Date, _
                                                       ByVal FulfillStatusCode As String, ByVal XRate As Decimal, _
                                                       ByVal XRateDate As Date, ByVal CurrencyCode As String, _
                                                       ByVal InvoicePosted As Boolean, _
                                                       ByVal TaxRatio As Decimal, ByVal DueAmount As Decimal) As IARTransaction

            ' Assigning to the function name makes the new transaction from Transactions.AddNew
            ' the return value; the With block then fills it.
            AddOrderLineInfoToReceipt = Transactions.AddNew()

            With AddOrderLineInfoToReceipt
                .OrderNumber = OrderNumber
                .OrderLineNumber = OrderLineNumber
                .TransactionTypeCode = .TransactionTypeCode.List("1").ToCodeObject()
                ' The transaction type is list code "1", and the application comes from the global
                ' "PaymentApplication" placeholder in upper case.
                .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper()

                'TFS 31231 : opened
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    'TFS 31231 : Opened
                    .TransactionDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                    'TFS 31231 : opened
                Else
                    ' Without a financial batch for the organization and unit, the batch date is
                    ' used only when the receipt has a batch number. An empty Batch leaves
                    ' TransactionDate as AddNew set it.
                    Dim BatchNumber As String = Me.Batch

                    If BatchNumber.Length > 0 Then
                        .TransactionDate = (BatchInfo.BatchDate)
                    End If
                    'TFS 31231 : Opened
                End If

                .Subsystem = Subsystem
                .ProductId = ProductId
                ' An unposted "INV" line is marked so that no invoice number is set, and it gets
                ' no invoice number or date. Every other line takes both as passed.
                If Utilities.StringsEqual(Subsystem, "INV") AndAlso Not InvoicePosted Then
                    .DoNotSetInvoiceNumber = True
                Else
                    .InvoiceNumber = InvoiceNumber
                    .InvoiceDate = InvoiceDate
                End If
                .OrderLineFulfillStatusCode = FulfillStatusCode
                .Batch = Me.Batch
                ' The line's own rate and currency are stored as the actual values, while the
                ' receipt's rate and currency become the payment values.
                .Xrate = XRate
                .XrateDate = XRateDate
                .ActualCurrencyCode = CurrencyCode
                .PaymentXrate = Me.Xrate
                .PaymentCurrencyCode = Me.CurrencyCode
                .PostedFlag = False
                .BillMasterCustomerId = BillMasterCustomerId
                .BillSubCustomerId = BillSubCustomerId
                .ShipMasterCustomerId = ShipMasterCustomerId
                .ShipSubCustomerId = ShipSubCustomerId
                .TaxRatio = TaxRatio
                .DueAmount = DueAmount
            End With
        End Function


        ''' <summary>
        ''' Builds one query for all requested order lines and adds a transaction per returned row.
        ''' A tuple with a line number above zero selects that line only; zero or less selects every
        ''' line of the order. Null tuples are skipped.
        ''' </summary>
        Public Overrides Function AddOrderLineToPayWithReceipt(OrderNumberAndLines() As Tuple(Of String, Integer)) As Boolean
            Dim InvoiceNumber As String
            Dim InvoiceDate As Date
            Dim oDataset As DataSet
            Dim includeInString As Boolean
            Dim IResultSet As IResultSet
            Dim SqlStmt As StringBuilder
            Dim IterationCounter As Integer
            Dim OrderDetailDataRow As DataRow

            If OrderNumberAndLines IsNot Nothing AndAlso OrderNumberAndLines.Length > 0 Then

                SqlStmt = New StringBuilder()
                SqlStmt.AppendLine(" SELECT OM.ORDER_NO, OD.ORDER_LINE_NO, OM.BILL_MASTER_CUSTOMER_ID, OM.BILL_SUB_CUSTOMER_ID ")
                SqlStmt.AppendLine(" ,OD.SHIP_MASTER_CUSTOMER_ID, OD.SHIP_SUB_CUSTOMER_ID, OD.SUBSYSTEM, OD.PRODUCT_ID, OD.INVOICE_NO ")

                SqlStmt.AppendLine(" ,OD.INVOICE_DATE, OD.FULFILL_STATUS_CODE, OD.XRATE, OD.XRATE_DATE,OD.CURRENCY_CODE, OD.INVOICE_POSTED_FLAG ")

                ' The tax ratio is tax divided by total when the total is positive, otherwise 0.
                ' For example, tax 8 on a total of 108 gives about 0.074.
                SqlStmt.AppendLine(" ,IIF ( OD.ACTUAL_TOTAL_AMOUNT > 0, OD.ACTUAL_TAX_AMOUNT/OD.ACTUAL_TOTAL_AMOUNT, 0) AS TAX_RATIO ")

                ' The due amount sums the FAR_TXN amounts per line. Because of the inner join,
                ' lines with no such transactions are not returned.
                SqlStmt.AppendLine(" ,SUM(FT.ACTUAL_AMOUNT) AS DUE_AMOUNT")

                SqlStmt.AppendLine(" FROM ORDER_MASTER OM INNER JOIN ORDER_DETAIL OD ON OM.ORDER_NO = OD.ORDER_NO ")
                SqlStmt.Append(" INNER JOIN FAR_TXN FT ON FT.ORDER_NO = OD.ORDER_NO and FT.ORDER_LINE_NO = OD.ORDER_LINE_NO WHERE OM.ORG_ID = ")
                SqlStmt.Append(Functions.QuoteString(BusinessContext.OrgId))
                SqlStmt.AppendLine(" AND OM.ORG_UNIT_ID = ")
                SqlStmt.Append(Functions.QuoteString(BusinessContext.OrgUnitId))
                SqlStmt.Append(" AND OD.ALLOW_PAYMENT_FLAG = 'Y' AND (")

                ' includeInString stays False until the first non-null tuple is written, so " OR "
                ' appears only between conditions.
                For IterationCounter = 0 To OrderNumberAndLines.Length - 1
                    If OrderNumberAndLines(IterationCounter) IsNot Nothing Then
                        If includeInString Then
                            SqlStmt.Append(" OR ")
                        End If
                        SqlStmt.AppendLine(" (OD.ORDER_NO = ")
                        SqlStmt.Append(Functions.QuoteString(OrderNumberAndLines(IterationCounter).Item1))
                        ' For example, ("A", 0) gives "(OD.ORDER_NO = 'A')", while ("A", 2) adds
                        ' "AND OD.ORDER_LINE_NO = 2".
                        If OrderNumberAndLines(IterationCounter).Item2 > 0 Then
                            SqlStmt.AppendLine(" AND OD.ORDER_LINE_NO = ")
                            SqlStmt.Append(OrderNumberAndLines(IterationCounter).Item2.ToString())
                        End If
                        SqlStmt.Append(") ")
                        includeInString = True
                    End If
                Next

                SqlStmt.Append(")")

                ' The GROUP BY must repeat every non-aggregated column, including the same IIF
                ' expression used in the select list.
                SqlStmt.Append("GROUP BY OM.ORDER_NO, OD.ORDER_LINE_NO, OM.BILL_MASTER_CUSTOMER_ID, OM.BILL_SUB_CUSTOMER_ID,")
                SqlStmt.Append(" OD.SHIP_MASTER_CUSTOMER_ID, OD.SHIP_SUB_CUSTOMER_ID, OD.SUBSYSTEM, OD.PRODUCT_ID, OD.INVOICE_NO,")
                SqlStmt.Append(" OD.INVOICE_DATE, OD.FULFILL_STATUS_CODE, OD.XRATE, OD.XRATE_DATE,OD.CURRENCY_CODE, OD.INVOICE_POSTED_FLAG,")
                SqlStmt.Append(" IIF ( OD.ACTUAL_TOTAL_AMOUNT > 0, OD.ACTUAL_TAX_AMOUNT/OD.ACTUAL_TOTAL_AMOUNT, 0)")

                ' If every tuple was null, the condition list is empty, so no query is sent and
                ' the method returns False.
                If includeInString Then
                    IResultSet = [Global].App.GetData(New CALNENIX.DataAccess.SimpleRequest("ORDER_INFO", SqlStmt.ToString(), Nothing))
                    oDataset = IResultSet.Unpack()
                    ' Only a single-table result is used. An empty table still returns True and
                    ' resets the amounts.
                    If oDataset IsNot Nothing AndAlso oDataset.Tables.Count = 1 Then
                        For Each OrderDetailDataRow In oDataset.Tables(0).Rows

                            ' Null invoice number or date become an empty string or Date.MinValue
                            ' before they are passed on.
                            InvoiceNumber = String.Empty
                            InvoiceDate = Date.MinValue
                            If OrderDetailDataRow("INVOICE_NO") IsNot DBNull.Value Then InvoiceNumber = CType(OrderDetailDataRow("INVOICE_NO"), String)
                            If OrderDetailDataRow("INVOICE_DATE") IsNot DBNull.Value Then InvoiceDate = OrderDetailDataRow("INVOICE_DATE")
                            'AddOrderLineInfoToReceipt adds a new ARTxn to the ARReceipt.
                            AddOrderLineInfoToReceipt(CType(OrderDetailDataRow("ORDER_NO"), String), CType(OrderDetailDataRow("ORDER_LINE_NO"), Integer), _
                                CType(OrderDetailDataRow("BILL_MASTER_CUSTOMER_ID"), String), CType(OrderDetailDataRow("BILL_SUB_CUSTOMER_ID"), Integer), _
                                CType(OrderDetailDataRow("SHIP_MASTER_CUSTOMER_ID"), String), CType(OrderDetailDataRow("SHIP_SUB_CUSTOMER_ID"), Integer), _
                                CType(OrderDetailDataRow("SUBSYSTEM"), String), CType(OrderDetailDataRow("PRODUCT_ID"), Long), InvoiceNumber, InvoiceDate, _
                                CType(OrderDetailDataRow("FULFILL_STATUS_CODE"), String), CType(OrderDetailDataRow("XRATE"), Decimal), _
                                CType(OrderDetailDataRow("XRATE_DATE"), Date), CType(OrderDetailDataRow("CURRENCY_CODE"), String), _
                                Utilities.StringsEqual(CType(OrderDetailDataRow("INVOICE_POSTED_FLAG"), String), "Y"), CType(OrderDetailDataRow("TAX_RATIO"), Decimal), _
                                CType(OrderDetailDataRow("DUE_AMOUNT"), Decimal))
                        Next

                        'Reset the cache for ReceiptDetails
                        Me._IReceiptDetails = Nothing
                        ' The receipt-detail cache was cleared just above, so ReceiptDetails is
                        ' read afresh before the amounts are recalculated.
                        UnappliedAmount = 0
                        ActualDepositAmount = 0
                        ActualAmount = Currency.Round(ReceiptDetails.TotalBilledAmount, CurrencyCode)

                        Return True
                    End If
                End If
            End If

            ' Reached for a null or empty array, all-null tuples, or a result that is not exactly
            ' one table.
            Return False
        End Function

        ''' <summary>
        ''' Wraps the pair in a one-element array for the query-based overload; a line number of 0
        ''' adds every line of the order.
        ''' </summary>
        Public Overrides Function AddOrderLineToPayWithReceipt(OrderNumber As String, OrderLineNumber As Integer) As Boolean
            Dim strArray() As Tuple(Of String, Integer)
            ReDim strArray(0)
            strArray(0) = New Tuple(Of String, Integer)(OrderNumber, OrderLineNumber)
            Return (AddOrderLineToPayWithReceipt(strArray))
        End Function

    End Class
End Namespace
