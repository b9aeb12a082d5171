' Fills the "to" side of a receipt transfer and manages the card, e-check and PayPal fields of an
' AR receipt. XferPopulateOrderToInfo totals the target order's AR transactions, reads ship and
' bill details from the order balance view, calls XferPopulateOrderToXrate, and then derives the
' sales, receipt, deferred, balance and transfer amounts; the transfer amounts depend on XferFrom
' values that must already be set. SetCreditCardPropertiesReadOnly relies on
' AddressLinesAreRequired and IsAddressPartRequired to decide required address fields, and it can
' call ClearCreditCardProperties. IsValidReceipt raises validation issues and calls
' RemoveUnpaidRows, which drops zero-amount receipt details. SetPayorInformation copies the
' payor's name and billing address into the card fields.
Option Explicit On

Imports CALNENIX.API
Imports CALNENIX.API.Core

Imports CALNENIX.API.Base.ShippingInfo
Imports CALNENIX.Common
Imports CALNENIX.API.Base.Validation
Imports CALNENIX.API.Base.CustomerSummaryInfo
Imports CALNENIX.API.Base.OrderSearchInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Base.Controller.AR
Imports CALNENIX.API.OrderInfo.Lists
Imports CALNENIX.Common.CommunicationLayer

Namespace AccountingInfo

Partial Public Class ARReceipt
    Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

#Region " Properties "

#End Region

#Region " Methods "

    'This procedure populates the to info. 
    'Transaction details will be populated if the transfer order number is viewed at line level
    Private Sub XferPopulateOrderToInfo()

        ' Running totals by transaction type code: payments collect codes 4, 5 and 6, refunds
        ' collect codes 1, 2 and 3, and the deferred adjustment collects code 9 rows that carry a
        ' receipt number.
        Dim decXferPayments As Decimal = 0, decXferRefund As Decimal = 0

        Dim objOrderMasters As CALNENIX.API.OrderInfo.IOrderMasters = Nothing
        Dim objOrderDetail As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        Dim objARTransactions As CALNENIX.API.AccountingInfo.IARTransactions = Nothing

        Dim objARTransaction As CALNENIX.API.AccountingInfo.IARTransaction


        Dim decXferDeferredCCPaymentsAdj As Decimal = 0
        ' Loads the target order's AR transactions, narrowed to one line when a line number is
        ' given; line number 0 means the whole order.
        objARTransactions = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)

        With objARTransactions
            .Filter.Add("OrderNumber", Me.XferOrderNumberTo)
            If Me.XferOrderLineNumberTo <> 0 Then
                .Filter.Add("OrderLineNumber", Me.XferOrderLineNumberTo)
            End If
            .Fill()

            ' With no transactions the method returns here, so none of the XferTo fields below are
            ' reset and they keep their earlier values.
            If .Count <= 0 Then Exit Sub

        End With

        ' Example: a code 4 row of 100, a code 1 row of -30 and a code 9 row of -20 with
        ' ReceiptNumber 12 give payments 100, refund -30 and deferred -20. A code 9 row with
        ' ReceiptNumber 0 and any other code add nothing.
        For Each objARTransaction In objARTransactions
            If Me.XferOrderLineNumberTo <> 0 Then
                ' At line level, rows for other lines are skipped even if the filter let them
                ' through; the classification is the same in both branches.
                If Me.XferOrderLineNumberTo = objARTransaction.OrderLineNumber Then
                    Select Case objARTransaction.TransactionTypeCodeString
                        Case "4", "5", "6"
                            decXferPayments = decXferPayments + objARTransaction.ActualAmount
                        Case Else
                            If StringsEqual(objARTransaction.TransactionTypeCodeString, "9") AndAlso objARTransaction.ReceiptNumber > 0 Then
                                decXferDeferredCCPaymentsAdj += objARTransaction.ActualAmount
                            Else
                                Select Case objARTransaction.TransactionTypeCodeString
                                    Case "1", "2", "3"
                                        decXferRefund = decXferRefund + objARTransaction.ActualAmount
                                End Select
                            End If
                    End Select
                End If
            Else
                Select Case objARTransaction.TransactionTypeCodeString
                    Case "4", "5", "6"
                        decXferPayments = decXferPayments + objARTransaction.ActualAmount
                    Case Else
                        If StringsEqual(objARTransaction.TransactionTypeCodeString, "9") AndAlso objARTransaction.ReceiptNumber > 0 Then
                            decXferDeferredCCPaymentsAdj += objARTransaction.ActualAmount
                        Else
                            Select Case objARTransaction.TransactionTypeCodeString
                                Case "1", "2", "3"
                                    decXferRefund = decXferRefund + objARTransaction.ActualAmount
                            End Select
                        End If
                End Select
            End If
        Next

        With Me

            Dim objOrderMaster As API.OrderInfo.IOrderBalanceViewList
            ' Only balance-view rows flagged as allowing payment are considered, so an order
            ' without such a row takes the Else branch and its fields are blanked.
            objOrderMaster = DirectCast(GetCollection(NamespaceEnum.OrderInfo, "OrderBalanceViewList"), API.OrderInfo.IOrderBalanceViewList)

            With objOrderMaster
                .Filter.Add("OrderNumber", Me.XferOrderNumberTo)
                .Filter.Add("AllowPaymentFlag", "Y")

                If Me.XferOrderLineNumberTo <> 0 Then
                    .Filter.Add("OrderLineNumber", Me.XferOrderLineNumberTo)
                End If

                .Fill()
            End With

            ' Ship and bill details come from the first matching row only.
            If objOrderMaster IsNot Nothing AndAlso objOrderMaster.Count > 0 Then
                .XferToShipMasterCustomerId = objOrderMaster(0).ShipMasterCustomerId
                .XferToShipSubCustomerId = objOrderMaster(0).ShipSubCustomerId
                .XferToShipToName = objOrderMaster(0).ShipLabelName
                .XferToBillMasterCustomerId = objOrderMaster(0).BillMasterCustomerId
                .XferToBillSubCustomerId = objOrderMaster(0).BillSubCustomerId
                .XferToBillToName = objOrderMaster(0).BillLabelName
                .XferToProductDesc = ""
                ' A product description is shown only for a single line, because a whole order has
                ' no single description.
                If Me.XferOrderLineNumberTo <> 0 Then
                    .XferToProductDesc = objOrderMaster(0).Description
                End If
            Else
                ' The Else branch also clears the currency and rate, while the If branch leaves
                ' them to XferPopulateOrderToXrate.
                .XferToShipMasterCustomerId = ""
                .XferToShipSubCustomerId = 0
                .XferToShipToName = ""
                .XferToBillMasterCustomerId = ""
                .XferToBillSubCustomerId = 0
                .XferToBillToName = ""
                .XferToProductDesc = ""
                .XferToOrderCurrencyCode = ""
                .XferToOrderXrate = 0
                .XferToOrderXrateDate = Date.MinValue
            End If

            ' Must run before the rounding below, which uses XferToOrderCurrencyCode and, further
            ' down, XferToOrderXrate.
            XferPopulateOrderToXrate()

            .XferToSalesAmt = decXferPayments
            ' Rounds by the order currency's rules, then passes the value through a string with
            ' thousands grouping and two decimals before it is stored back.
            .XferToSalesAmt = Format(Currency.Round(.XferToSalesAmt, Me.XferToOrderCurrencyCode), "#,###0.00")

            ' Refund amounts are negated for display, so a refund total of -30 shows as a receipt
            ' of 30; this one is rounded to 2 places, not by currency.
            .XferToReceiptAmt = decXferRefund * -1
            .XferToReceiptAmt = Format(System.Math.Round(.XferToReceiptAmt, 2), "#,###0.00")

            .XferToDeferredCCReceiptAmt = decXferDeferredCCPaymentsAdj * -1
            .XferToDeferredCCReceiptAmt = Format(Currency.Round(.XferToDeferredCCReceiptAmt, Me.XferToOrderCurrencyCode), "#,###0.00")

            ' Example: sales 100, receipts 30 and deferred 20 leave an order balance of 50.
            .XferToOrderBalanceAmt = .XferToSalesAmt - Me.XferToReceiptAmt - Me.XferToDeferredCCReceiptAmt
            .XferToOrderBalanceAmt = Format(Currency.Round(.XferToOrderBalanceAmt, Me.XferToOrderCurrencyCode), "#,###0.00")

            'The following lines of code will set the XferToTransfer ( And DeferredTransfer ) amounts
            If Not Me.XferOrderNumberFrom Is Nothing Then
                ' Transfer amounts are set only when a source order is named and it transfers a
                ' nonzero collected or deferred amount.
                If Me.XferOrderNumberFrom.Length > 0 Then
                    If Me.XferFromTransferAmt <> 0 OrElse Me.XferFromDeferredCCTransferAmt <> 0 Then
                        ' If the target order uses the receipt's currency, the amounts already
                        ' held in receipt currency are used as they are.
                        If Me.XferToOrderCurrencyCode = CurrencyCode Then
                            .XferToTransferAmt = Me.XferCollectedAmountInReceiptCurrency
                            .XferToDeferredCCTransferAmt = Me.XferDeferredAmountInReceiptCurrency
                        ElseIf Me.XferToOrderXrate = Me.XferFromOrderXrate And Me.XferToOrderXrate > 0 Then
                            .XferToTransferAmt = Me.XferFromTransferAmt
                            .XferToTransferAmt = Format(Currency.Round(.XferToTransferAmt, Me.XferToOrderCurrencyCode), "#,###0.00")
                            .XferToDeferredCCTransferAmt = Me.XferFromDeferredCCTransferAmt
                            .XferToDeferredCCTransferAmt = Format(Currency.Round(.XferToDeferredCCTransferAmt, Me.XferToOrderCurrencyCode), "#,###0.00")
                        ElseIf Me.XferToOrderXrate > 0 Then
                            ' Converts from receipt currency through the receipt rate into the
                            ' target order's rate. Example: 100 / 0.5 * 0.8 = 160.
                            .XferToTransferAmt = Me.XferCollectedAmountInReceiptCurrency / Me.Xrate * Me.XferToOrderXrate
                            .XferToTransferAmt = Format(Currency.Round(.XferToTransferAmt, Me.XferToOrderCurrencyCode), "#,###0.00")
                            .XferToDeferredCCTransferAmt = Me.XferDeferredAmountInReceiptCurrency / Me.Xrate * Me.XferToOrderXrate
                            .XferToDeferredCCTransferAmt = Format(Currency.Round(.XferToDeferredCCTransferAmt, Me.XferToOrderCurrencyCode), "#,###0.00")

                        Else
                            ' Used when the target order has no positive rate, so the
                            ' division-based conversion above is not attempted.
                            ComputeXferToAmounts()

                        End If

                        ' Example: balance 50, transfer 30 and deferred transfer 10 leave 10 after
                        ' the transfer.
                        .XferToBalanceAfterTransferAmt = Format(Currency.Round(.XferToOrderBalanceAmt - (.XferToTransferAmt + .XferToDeferredCCTransferAmt), Me.XferToOrderCurrencyCode), "#,###0.00")


                    End If
                End If
            End If
        End With
    End Sub


    ''' <summary>
    ''' boolSetPropertyValue only controls whether CheckReference is cleared for card receipts near
    ''' the end; the field rules inside the first If apply only to new receipts.
    ''' </summary>
    Private Sub SetCreditCardPropertiesReadOnly(boolSetPropertyValue As Boolean)
        If Me.IsNewObjectFlag Then
            ' Stale card data is wiped when the receipt is none of card, e-check or PayPal.
            If Not CreditCardFlag AndAlso Not IsEcheckReceipt AndAlso Not IsPayPalReceipt Then ClearCreditCardProperties()

            ' Each card field is editable only for card, e-check or PayPal receipts.
            MyBase.ReadOnly("CCName") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCAddress1") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCCity") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCState") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCPostalCode") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCCountryCode") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCTransactionId") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCBatch") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("Cvv2Number") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            ' For a non-pre-settled card receipt whose decrypted reference is non-empty and not
            ' numeric, the expiration date is editable only when the batch's payment handler has
            ' ALLOW_EXPIRATION_DATE_CHANGE set to Y.
            If CCReferenceDecrypted.Length > 0 AndAlso Not IsNumeric(CCReferenceDecrypted) AndAlso CreditCardFlag AndAlso Not IsPreSettled Then
                MyBase.ReadOnly("CCExpirationDate") = Not (Me.BatchDetailInfo IsNot Nothing AndAlso StringsEqual([Global].InterfaceParameters.GetParamValue(Me.BatchDetailInfo.PaymentHandlerString, "ALLOW_EXPIRATION_DATE_CHANGE"), "Y"))
            Else
                MyBase.ReadOnly("CCExpirationDate") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            End If

            MyBase.ReadOnly("CCIssuerNumber") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCReferenceDecrypted") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCRejectReason") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCSettlementNumber") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            MyBase.ReadOnly("CCStartDate") = Not (CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt)
            ' Authorization is editable and required only for pre-settled card or PayPal receipts.
            MyBase.ReadOnly("CCAuthorization") = Not ((Me.CreditCardFlag OrElse Me.IsPayPalReceipt) AndAlso Me.IsPreSettled)
            MyBase.Required("CCAuthorization") = (Me.CreditCardFlag OrElse Me.IsPayPalReceipt) AndAlso Me.IsPreSettled


            ' Reference and expiration are required for cards only, while a name is required for
            ' all three payment kinds.
            MyBase.Required("CCReferenceDecrypted") = CreditCardFlag
            MyBase.Required("CCReference") = CreditCardFlag
            MyBase.Required("CCExpirationDate") = CreditCardFlag
            MyBase.Required("CCName") = CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt
            ' Address parts are required only for new, non-pre-settled receipts, per the handler
            ' and country rules in IsAddressPartRequired.
            MyBase.Required("CCAddress1") = Me.AddressLinesAreRequired("CCAddress1")
            MyBase.Required("CCCity") = Me.AddressLinesAreRequired("CCCity")
            MyBase.Required("CCState") = Me.AddressLinesAreRequired("CCState")
            MyBase.Required("CCPostalCode") = Me.AddressLinesAreRequired("CCPostalCode")
            MyBase.Required("CCCountryCode") = Me.AddressLinesAreRequired("CCCountryCode")
            MyBase.ReadOnly("CCManualAuthorizationCode") = True
            ' Bank details and check type are required only for e-check receipts.
            MyBase.Required("BankAccountNumber") = IsEcheckReceipt
            MyBase.Required("BankRoutingNumber") = IsEcheckReceipt

            MyBase.Required("CheckTypeCode") = IsEcheckReceipt

            MyBase.Required("CheckReference") = Me.BatchDetailInfo IsNot Nothing AndAlso (Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN") AndAlso Me.IsEcheckReceipt
            MyBase.Required("EmailAddress") = Me.BatchDetailInfo IsNot Nothing AndAlso (Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN") AndAlso Me.IsEcheckReceipt
            MyBase.Required("PhoneNumber") = Me.BatchDetailInfo IsNot Nothing AndAlso (Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN") AndAlso Me.IsEcheckReceipt

            ' For e-checks through the VERISIGN handler, the check type is forced to P and
            ' PersonalIdentifier defaults to DL when empty.
            If (Me.BatchDetailInfo IsNot Nothing) AndAlso (Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN") AndAlso (Me.IsEcheckReceipt) Then
                MyBase.Required("CheckReference") = True
                Me.CheckTypeCodeString = "P"
                If String.IsNullOrEmpty(Me.PersonalIdentifier) Then
                    Me.PersonalIdentifier = "DL"
                End If
            Else
                MyBase.Required("CheckReference") = False
                ' Outside that case PersonalIdentifier is blanked. A check type of P, C or empty
                ' is replaced by the FAR CHECK_TYPE application default, or by empty when there is
                ' none; any other code is kept.
                Me.PersonalIdentifier = String.Empty

                Select Case Me.CheckTypeCodeString
                    Case "P", "C", String.Empty
                        Dim objAppType As API.ApplicationInfo.IApplicationType
                        objAppType = CachedApplicationData.ApplicationDataCache.ApplicationType("FAR", "CHECK_TYPE")
                        If objAppType IsNot Nothing AndAlso String.IsNullOrEmpty(objAppType.PrimaryCode) = False Then
                            Me.CheckTypeCodeString = objAppType.PrimaryCode
                        Else
                            Me.CheckTypeCodeString = String.Empty
                        End If
                End Select
            End If

            ' When the receipt type no longer matches the one recorded in
            ' _CustomerCCReceiptTypeCoade, the stored card data is cleared and the new type is
            ' recorded, so this happens once for each change.
            If Not String.IsNullOrEmpty(Me._CustomerCCReceiptTypeCoade) Then
                Dim boolCurrencyCheckFailed As Boolean = Not StringsEqual(Me._CustomerCCReceiptTypeCoade, Me.ReceiptTypeCodeString, True)
                If boolCurrencyCheckFailed Then
                    Me._CustomerCCReceiptTypeCoade = Me.ReceiptTypeCodeString
                    ' The expiration date is unlocked only long enough to reset it, and its
                    ' read-only state is then restored.
                    Dim boolIsReadOnly As Boolean = MyBase.ReadOnly("CCExpirationDate")
                    MyBase.ReadOnly("CCExpirationDate") = False
                    Me.CCExpirationDate = Date.MinValue
                    MyBase.ReadOnly("CCExpirationDate") = boolIsReadOnly
                    Me.CCReferenceDecrypted = String.Empty
                    Me.Cvv2Number = String.Empty
                    Me.CCReference = String.Empty
                End If
            End If
        End If

        ' Applies to existing receipts too: the decrypted reference stays editable only on a new
        ' card receipt, which overrides the setting made above.
        MyBase.ReadOnly("CCReferenceDecrypted") = If(Me.CreditCardFlag AndAlso Me.IsNewObjectFlag, False, True)

        If Me.CreditCardFlag Then
            If boolSetPropertyValue Then
                ' CheckReference is unlocked before it is cleared; the line after this block locks
                ' it again for card receipts.
                MyBase.ReadOnly("CheckReference") = False
                Me.CheckReference = String.Empty
            End If
        End If

        MyBase.ReadOnly("CheckReference") = Me.CreditCardFlag
    End Sub

    ''' <summary>
    ''' For card receipts the flag stays editable when the auto-renew list is Nothing or has
    ''' entries. In every other case the flag is forced to False, unlocked first if needed, and then
    ''' locked.
    ''' </summary>
    Private Sub SetAutoRenewToCCFlagReadOnly()
        If IsCreditCardReceipt Then
            If OrderNumberAndLinesForAutoRenew Is Nothing OrElse OrderNumberAndLinesForAutoRenew.Count > 0 Then
                Me.ReadOnly("AutoRenewToCCFlag") = False
                Exit Sub
            End If
        End If

        If AutoRenewToCCFlag Then
            If Me.ReadOnly("AutoRenewToCCFlag") Then Me.ReadOnly("AutoRenewToCCFlag") = False
            AutoRenewToCCFlag = False
        End If

        Me.ReadOnly("AutoRenewToCCFlag") = True
    End Sub

    ''' <summary>
    ''' E-check receipts require every address part regardless of country. Card and PayPal receipts
    ''' require one only when the batch handler's BILLING_ADDRESS_REQUIRED is Y, and then by part
    ''' and CCCountryCode. Without a batch detail the result is False.
    ''' </summary>
    Private Function IsAddressPartRequired(PropertyName As String) As Boolean

        If IsEcheckReceipt Then Return True

        If CreditCardFlag OrElse IsPayPalReceipt Then
            If Me.BatchDetailInfo IsNot Nothing Then
                If ([Global].InterfaceParameters.GetParamValue(Me.BatchDetailInfo.PaymentHandlerString, "BILLING_ADDRESS_REQUIRED") = "Y") Then
                    Return AccountingCommon.IsAddressPartRequired(PropertyName, Me.CCCountryCode)
                End If
            End If
        End If

        Return False
    End Function
    Private ReadOnly Property AddressLinesAreRequired(PropertyName As String) As Boolean
        Get

            ' Pre-settled or existing receipts never require address parts, whatever the handler
            ' settings.
            Return Me.IsNewObjectFlag AndAlso Me.IsPreSettled = False AndAlso IsAddressPartRequired(PropertyName)

        End Get
    End Property

    Private Sub ClearCreditCardProperties()
        ' Each field is assigned only when it holds a value, so empty fields get no setter call.
        ' CCReference is not among the fields cleared.
        If Me.CCAddress1.Length > 0 Then Me.CCAddress1 = String.Empty
        If Me.CCAuthorization.Length > 0 Then Me.CCAuthorization = String.Empty
        If Me.CCBatch.Length > 0 Then Me.CCBatch = String.Empty
        If Me.CCCity.Length > 0 Then Me.CCCity = String.Empty
        If Me.CCCountryCode.Length > 0 Then Me.CCCountryCode = String.Empty
        If Me.CCExpirationDate <> Date.MinValue Then Me.CCExpirationDate = Date.MinValue
        If Me.CCIssuerNumber > 0 Then Me.CCIssuerNumber = 0
        If Me.CCManualAuthFlag Then Me.CCManualAuthFlag = False
        If Me.CCName.Length > 0 Then Me.CCName = String.Empty
        If Me.CCPostalCode.Length > 0 Then Me.CCPostalCode = String.Empty
        If Me.CCReferenceDecrypted.Length > 0 Then Me.CCReferenceDecrypted = String.Empty
        If Me.CCRejectReason.Length > 0 Then Me.CCRejectReason = String.Empty
        If Me.CCSettlementNumber.Length > 0 Then Me.CCSettlementNumber = String.Empty
        If Me.CCStartDate <> Date.MinValue Then Me.CCStartDate = Date.MinValue
        If Me.CCState.Length > 0 Then Me.CCState = String.Empty
        If Me.CCTransactionId.Length > 0 Then Me.CCTransactionId = String.Empty
        If Me.Cvv2Number.Length > 0 Then Me.Cvv2Number = String.Empty
    End Sub

    Private Function IsValidReceipt() As Boolean
        Dim boolAmountChecksOk As Boolean
        Dim boolARCurrencyCodesAreOk As Boolean

        ' Assert raises its issue when the passed condition is True, which is why each check
        ' passes the negated result.
        Dim bolAmountOk As Boolean = ActualAmount > 0
        ReceiptAmountMustBeGreaterThanZeroIssue.Assert(Not bolAmountOk, Me)

        Dim bolBatchDetailOk As Boolean
        ' The receipt type and currency pair must match a detail of the batch; with no batch, this
        ' check fails.
        If Me.BatchInfo IsNot Nothing Then
            For Each objBatchDetail As CALNENIX.API.AccountingInfo.IARBatchDetail In Me.BatchInfo.Details
                If objBatchDetail.ReceiptTypeCodeString = Me.ReceiptTypeCodeString AndAlso
                    objBatchDetail.CurrencyCodeString = Me.CurrencyCode Then
                    bolBatchDetailOk = True
                    Exit For
                End If
            Next
        End If
        InvalidReceiptTypeAndCurrencyCombinationIssue.Assert(Not bolBatchDetailOk, Me)

        ' AmountChecks runs before the transaction check; its result is used in the return value
        ' and in the authorising condition below.
        boolAmountChecksOk = AmountChecks()
        boolARCurrencyCodesAreOk = True
        ' The order issue is asserted with False first and with True only when the receipt has no
        ' transactions.
        CannotCreateReceiptForTheOrderIssue.Assert(False, Me)
        'check properties for invalid values
        If ValidationIssues.ErrorCount = 0 Then
            If Transactions.Count = 0 Then
                CannotCreateReceiptForTheOrderIssue.Assert(True, Me)
                boolARCurrencyCodesAreOk = False
            End If
            ReCalculateAmounts()
            ' While authorising, unpaid rows are removed only when the amount checks passed;
            ' otherwise they are always removed.
            If Not _IsAuthorising OrElse (_IsAuthorising AndAlso boolAmountChecksOk) Then
                RemoveUnpaidRows()
            End If
        End If

        ' All four checks must pass; an invalid receipt still has its issues recorded above.
        Return bolBatchDetailOk AndAlso boolAmountChecksOk AndAlso bolAmountOk AndAlso boolARCurrencyCodesAreOk
    End Function

    Private Sub SetPayorInformation()

        ' Payor data is copied only for card, e-check and PayPal receipts that have a payor
        ' customer.
        If Me.CreditCardFlag OrElse IsEcheckReceipt OrElse IsPayPalReceipt Then
            If Me.PayorCustomer IsNot Nothing Then
                With Me.PayorCustomer
                    ' Example: first name Ann and last name Lee give "Ann Lee"; with an empty
                    ' first name the result is "Lee".
                    If String.IsNullOrEmpty(.FirstName) Then
                        CCName = .LastName
                    Else
                        CCName = String.Concat(.FirstName, " ", .LastName)
                    End If

                    CCAddress1 = .DefaultBillingAddress.Address.Address1

                    ' Falls back to the formatted address when the first address line is empty.
                    If String.IsNullOrEmpty(CCAddress1) Then
                        CCAddress1 = .DefaultBillingAddress.Address.FormattedAddress
                    End If
                    ' City and State may be read-only, so they are unlocked to take the payor's
                    ' values and then returned to their previous state.
                    Dim boolCCCityReadonly As Boolean = MyBase.ReadOnly("CCCity")
                    Dim boolCCStateReadonly As Boolean = MyBase.ReadOnly("CCState")
                    MyBase.ReadOnly("CCCity") = False
                    MyBase.ReadOnly("CCState") = False

                    CCCity = .DefaultBillingAddress.Address.City
                    CCState = .DefaultBillingAddress.Address.State
                    MyBase.ReadOnly("CCCity") = boolCCCityReadonly
                    MyBase.ReadOnly("CCState") = boolCCStateReadonly
                    CCPostalCode = .DefaultBillingAddress.Address.PostalCode
                    CCCountryCode = .DefaultBillingAddress.Address.CountryCodeString

                    If (Me.BatchDetailInfo IsNot Nothing) AndAlso (Me.BatchDetailInfo.PaymentHandlerString = "VERISIGN") AndAlso (Me.IsEcheckReceipt) Then
                        ' For VERISIGN e-checks, an empty email or phone is filled from the first
                        ' entry of the payor's list, and only if that list has any entries.
                        If String.IsNullOrEmpty(Me.EmailAddress) AndAlso (.ReadonlyEmailList.Count > 0) Then
                            Me.EmailAddress = .ReadonlyEmailList(0).SearchPhoneAddress
                        End If

                        If String.IsNullOrEmpty(Me.PhoneNumber) AndAlso (.ReadonlyPhoneList.Count > 0) Then
                            Me.PhoneNumber = .ReadonlyPhoneList(0).SearchPhoneAddress
                        End If
                    End If
                End With
            End If
        End If


        Dim objARTrans As CALNENIX.API.AccountingInfo.IARTransaction
        For Each objARTrans In Me.Transactions
            ' Transactions whose order number starts with "0" take the receipt's customer as their
            ' ship-to customer.
            If objARTrans.OrderNumber.StartsWith("0") Then
                objARTrans.ShipMasterCustomerId = MasterCustomerId
                objARTrans.ShipSubCustomerId = SubCustomerId
            End If
        Next
    End Sub

    Private Sub ReCalculateAmounts()
    End Sub

    ''' <summary>
    ''' Walks backwards so that removing a detail does not shift rows not yet visited; removal is by
    ''' FarTxnNumber rather than by index.
    ''' </summary>
    Public Overrides Sub RemoveUnpaidRows()
        'This code removes unpaid rows

        For rowindex As Int32 = Me.ReceiptDetails.Count - 1 To 0 Step -1
            Dim objARReceipt As Core.IReceiptDetail = Me.ReceiptDetails.Item(rowindex)
            If objARReceipt.ReceiptAmount = 0 Then
                Dim FarTxnNumber As Int32 = objARReceipt.FarTxnNumber
                Me.ReceiptDetails.Remove(FarTxnNumber)
            End If
        Next

    End Sub
#End Region

End Class


End Namespace
