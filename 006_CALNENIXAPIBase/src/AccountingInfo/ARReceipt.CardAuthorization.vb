' Authorizes and reauthorizes payments on an accounts-receivable receipt, and defaults its
' currency and receipt type from the order and the customer's stored cards. AuthorizeCreditCard
' chooses a path by receipt kind: credit card, echeck, or a third deposit-only kind. Each card
' step goes through PerformCreditCardAuthorization, which first asks IsReceiptAuthorized whether
' an earlier stored answer still covers the amount, and only otherwise calls the card interface.
' The fields _AuthCode and _AuthReference are shared across these methods and are cleared at the
' start of each authorization. AuthorizeCreditCardAndSave pre-validates, sets _ReceiptPreValidated
' so AuthorizeCreditCard skips its own pre-validation, and saves the root container only when the
' receipt ends with status "A".
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.Common
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Enumerations.CreditCardInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.SqlObjects

Namespace AccountingInfo
    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

        ''' <summary>
        ''' Builds (currency, receipt type) pairs from the batch details and picks one for the order
        ''' currency. Example: details (USD, CASH) and (EUR, VISA), receipt type CASH, order
        ''' currency EUR: no exact pair matches, so the first EUR entry is used and the receipt
        ''' switches to VISA and EUR.
        ''' </summary>
        Public Overrides Sub DefaultReceiptCurrencyCode(strOrderCurrencyCode As String)
            Dim colCodes As ICodeList
            Dim strCurrency As String = ""
            Dim strReceiptType As String = ""
            Dim blnCodeMirror As Boolean = False

            'Defaulting is done only when the order currency differs from the receipt currency.
            If strOrderCurrencyCode = Me.CurrencyCode Then Exit Sub
            ' Without both code lists there is nothing to choose from, so the receipt is left
            ' unchanged.
            If Me.ReceiptTypeCodeList Is Nothing OrElse Me.CurrencyCodeList Is Nothing Then Exit Sub

            'only if order had multiple currency options in a given receipt type
            If Me.ReceiptTypeCodeList.Count > 1 OrElse (Me.ReceiptTypeCodeList.Count = 1 AndAlso Me.CurrencyCodeList.Count > 1) Then
                ' Each entry stores the currency as its Code and the receipt type as its
                ' Description, and the loop below reads them in that order.
                colCodes = New CodeList
                For Each oARBatchDetail As IARBatchDetail In Me.BatchInfo.Details
                    If Not colCodes.Contains(oARBatchDetail.CurrencyCodeString) OrElse Not colCodes.Contains(oARBatchDetail.ReceiptTypeCodeString) Then
                        colCodes.Add(oARBatchDetail.CurrencyCodeString, oARBatchDetail.ReceiptTypeCodeString)
                    End If
                Next

                'Look for matching pair of code and description as in  order and detail to default otherwise look for matching code anyway
                For Each receipt As ICodeEntry In colCodes
                    ' An exact match on both the current receipt type and the order currency wins
                    ' and stops the search.
                    If receipt.Description = Me.ReceiptTypeCodeString AndAlso receipt.Code = strOrderCurrencyCode Then
                        strReceiptType = receipt.Description
                        strCurrency = receipt.Code
                        blnCodeMirror = True
                        Exit For
                    End If
                    ' The empty-currency test keeps only the first currency-only match, so later
                    ' entries cannot replace it while the loop keeps looking for an exact pair.
                    If receipt.Code = strOrderCurrencyCode AndAlso strCurrency.Length = 0 Then
                        strReceiptType = receipt.Description
                        strCurrency = receipt.Code
                        blnCodeMirror = True
                    End If
                Next

                ' The receipt's properties are assigned only when a match was found and differs
                ' from the current value, which avoids needless property changes.
                If blnCodeMirror Then
                    If Me.ReceiptTypeCodeString <> strReceiptType Then
                        Me.ReceiptTypeCode.Code = strReceiptType
                    End If
                    If Me.CurrencyCode <> strCurrency Then
                        Me.CurrencyCode = strCurrency
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Uses only the bill-to customer's first card. The receipt type is switched only when that
        ''' card's type is in the allowed list, but the card of record is retrieved whenever the
        ''' customer has any card.
        ''' </summary>
        Public Overrides Sub DefaultReceiptTypeIfCreditCardExists()
            If Me.BillToCustomer IsNot Nothing AndAlso Me.BillToCustomer.CreditCards.Count > 0 Then
                If Me.ReceiptTypeCodeList.Contains(Me.BillToCustomer.CreditCards.Item(0).ReceiptTypeCodeString) Then
                    Me.ReceiptTypeCode = Me.ReceiptTypeCode.List.Item(Me.BillToCustomer.CreditCards.Item(0).ReceiptTypeCodeString).ToCodeObject
                End If
                'retrieve this cc for reference
                Me.RetrieveCreditCardOfRecord()
            End If
        End Sub

        ''' <summary>
        ''' Delegates with False, so this overload never asserts the authorization-success issue.
        ''' </summary>
        Public Overrides Function AuthorizeCreditCard() As Boolean
            Return AuthorizeCreditCard(False)
        End Function

        '<summary>
        ' Performs credit card authorizations which varies depending on
        ' the type of authorization that was pass-in.
        '</summary>
        Private Function PerformCreditCardAuthorization(ByVal AuthorizationType As RequestType, ByRef Message As String) As Boolean

            ' The auth fields are cleared and any earlier failure issue is withdrawn so that
            ' results from a previous attempt cannot leak into this one.
            _AuthCode = String.Empty
            _AuthReference = String.Empty
            CreditCardAuthorizationFailedIssue.Assert(False, Me, String.Empty, False)
            ' When the stored and decrypted references are equal and this is a card receipt, the
            ' customer's profile reference is used as the starting auth reference for the
            ' interface call.
            If CCReference = CCReferenceDecrypted AndAlso CreditCardFlag Then
                Dim ccp As ICustomerCreditCardProfile = Me.GetCustomerCreditCardProfile()
                If ccp IsNot Nothing Then
                    _AuthReference = ccp.ProfileReference
                End If
            End If
            ' An earlier stored answer that still covers the amount is reused, and the processor
            ' is not called again.
            If Not IsReceiptAuthorized(AuthorizationType, Message) Then
                ' For this handler with a numeric card number, Message is loaded with the card
                ' type before the call, so Message carries input to Authorize as well as its
                ' result.
                If Me.BatchDetailInfo.PaymentHandlerString = "VANTIV" AndAlso Functions.IsNumeric(Me.CCReferenceDecrypted) Then
                    Message = AccountingCommon.GetCreditCardType(Me.CCReferenceDecrypted, "VANTIV", Me.ReceiptTypeInfo.CreditCardTypeCodeString)
                End If
                ' Authorize fills _AuthCode, _AuthReference and Message by reference. The checks
                ' and the return value below read them.
                CreditCardInterface.Authorize(AuthorizationType, Me, IsPreSettled, Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, Me.Application, _AuthCode, _AuthReference, Message)
            End If

            'Check if RequestType is Pre-sale and this is a pre-settled receipt
            If AuthorizationType = RequestType.PreSale AndAlso IsPreSettled = True Then
                'Don't reset deposit amount to zero as whole amount is already settled
            ElseIf AuthorizationType <> RequestType.AuthOnly Then
                'Reset the deposit balance and related amounts
                ResetAuthorizationValues(Message, _AuthCode, _AuthReference)
                ' An AuthOnly verification, or a PreSale on a pre-settled receipt, skips this
                ' reset, so the receipt's amounts and auth code stay as they were.
                SetCreditCardAuthCode(_AuthCode, Message)
            End If

            ' The result depends only on the final message. Any text other than "Approved",
            ' including an empty string, counts as failure.
            Return StringsEqual(Message, "Approved")
        End Function

        ''' <summary>
        ''' Get the Max of CreditCardReqAnswerId from the Collection
        ''' </summary>
        Private Function MaxRequestAnswerId() As Long
            ' Returns the highest stored request-answer id of this organization unit's financial
            ' batch, or 0 when no batch exists.
            If [Global].FinancialBatches.Exists(OrganizationId, OrganizationUnitId) Then
                Return [Global].FinancialBatches.Item(OrganizationId, OrganizationUnitId).MaxCreditCardReqAnswerId
            End If
            Return (0)
        End Function

        ''' <summary>
        ''' Decides whether a stored request answer can stand in for a new authorization. AuthOnly
        ''' and any other unmapped type search with an empty type code and can never pass the amount
        ''' check below.
        ''' </summary>
        Private Function IsReceiptAuthorized(ByVal AuthorizationType As RequestType, ByRef Message As String) As Boolean

            Dim creditCardAnswer As API.CreditCardInfo.ICreditCardReqAnswer
            Dim requestAnswerId As Long = 0
            Dim reqTypeCode As String = String.Empty

            Select Case AuthorizationType
                Case RequestType.PreAuthorization
                    reqTypeCode = "PRE-AUTH"
                Case RequestType.PreSale
                    reqTypeCode = "PRE-SALE"
                Case RequestType.ManualAuth
                    reqTypeCode = "MANUAL-AUTH"
                Case Else
                    reqTypeCode = String.Empty
            End Select

            ' Called before the lookup so the POS data is set up before the request answer is
            ' fetched.
            CheckPOSData()

            'exercise caution while comparing the reference no for a new object
            If Me.PreviousAuthorizationId > 0 Then
                ' A known earlier authorization is looked up by its own id.
                requestAnswerId = Me.PreviousAuthorizationId
                creditCardAnswer = CreditCardInterface.GetCreditCardRequestAnswer(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, requestAnswerId, 0, reqTypeCode, "Null", "Y", Me.SessionID, Me.Batch, requestAnswerId)
            Else
                ' Without an earlier id, the search starts from the batch's highest answer id,
                ' which is 0 when no batch exists.
                requestAnswerId = MaxRequestAnswerId()
                creditCardAnswer = CreditCardInterface.GetCreditCardRequestAnswer(Me.Container.BusinessContext.OrgId, Me.Container.BusinessContext.OrgUnitId, 0, 0, reqTypeCode, "Null", "Y", Me.SessionID, Me.Batch, requestAnswerId)
            End If

            ' A missing answer, or one without an authorization code, falls through and returns
            ' False.
            If creditCardAnswer IsNot Nothing AndAlso Not String.IsNullOrEmpty(creditCardAnswer.CCAuthorization) Then
                ' A stored answer is reused only if its amount does not exceed what is now due.
                ' Example: an earlier PRE-SALE of 50 covers a deposit of 60, but for a deposit of
                ' 40 the function exits here and a new authorization runs.
                If reqTypeCode = "PRE-SALE" AndAlso creditCardAnswer.ActualAmount <= Me.ActualDepositAmount Then
                ElseIf reqTypeCode = "PRE-AUTH" AndAlso creditCardAnswer.ActualAmount <= Me.ActualDeferredAmount Then
                Else
                    ' Exiting here returns False, the Boolean default, and leaves Message and the
                    ' auth fields untouched.
                    Exit Function
                End If
                ' The approval and the stored codes are copied even if the function then returns
                ' False, and the caller's Authorize call overwrites them in that case.
                Message = "Approved"
                _AuthCode = creditCardAnswer.CCAuthorization
                _AuthReference = creditCardAnswer.AuthReference
                ' A new receipt takes the receipt number from the stored answer only when no
                ' FAR_RECEIPT row already uses that number.
                If Me.IsNewObjectFlag Then
                    If Not DoesReceiptExists(creditCardAnswer.ReceiptNumber) Then
                        Me.ReceiptNumber = creditCardAnswer.ReceiptNumber
                    End If
                End If

                ' Reuse counts as done only for a pre-settled receipt or when an auth reference
                ' came back. Otherwise the caller still calls the processor.
                Return If(Me.IsPreSettled OrElse Not String.IsNullOrEmpty(_AuthReference), True, False)
            End If
        End Function

        ''' <summary>
        ''' Counts FAR_RECEIPT rows with the given number. A failed query or an empty result reads
        ''' as "does not exist".
        ''' </summary>
        Private Function DoesReceiptExists(ByVal pReceiptNo As Long) As Boolean
            Dim hasReceipt As Boolean = False
            Dim countRequest As RowCountRequest
            Dim queryResult As IQueryResult

            countRequest = New RowCountRequest("FAR_RECEIPT")
            countRequest.Tables.Add("FAR_RECEIPT", "FAR_RECEIPT")
            countRequest.QueryParameters.Add("FAR_RECEIPT", "RECEIPT_NO", "RECEIPT_NO", pReceiptNo)
            queryResult = App.Execute(countRequest)

            If queryResult.Success AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count > 0 Then
                If queryResult.DataSet.Tables(0).Rows.Item(0).Item(0) > 0 Then
                    hasReceipt = True
                End If
            End If

            Return hasReceipt
        End Function

        ''' <summary>
        ''' Same row-count pattern as DoesReceiptExists, applied to INV_PRODUCT_DETAIL rows for a
        ''' product id.
        ''' </summary>
        Private Function InventoriedDetailExists(ByVal productId As Long) As Boolean
            Dim hasRecord As Boolean = False
            Dim countRequest As RowCountRequest
            Dim queryResult As IQueryResult

            countRequest = New RowCountRequest("INV_PRODUCT_DETAIL")
            countRequest.Tables.Add("INV_PRODUCT_DETAIL", "INV_PRODUCT_DETAIL")
            countRequest.QueryParameters.Add("INV_PRODUCT_DETAIL", "PRODUCT_ID", "PRODUCT_ID", productId)
            queryResult = App.Execute(countRequest)

            If queryResult.Success AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count > 0 Then
                If queryResult.DataSet.Tables(0).Rows.Item(0).Item(0) > 0 Then
                    hasRecord = True
                End If
            End If

            Return hasRecord
        End Function

        ''' <summary>
        ''' True only for an ECD-subsystem transaction whose product has a DCD_SETUP row with
        ''' VALID_FROM later than today's server date.
        ''' </summary>
        Private Function ProductIsDigitalPreOrder(ReceiptTransaction As CALNENIX.API.AccountingInfo.IARTransaction) As Boolean
            Dim request As ISelectRequest = New SelectRequest("ECD")
            Dim productID As Long
            Dim queryResult As IQueryResult = Nothing

            ' digital product
            If Not StringsEqual(ReceiptTransaction.Subsystem, "ECD") Then
                Return False
            End If
            ' The query below runs only after the subsystem check has passed.
            productID = ReceiptTransaction.ProductId

            With request
                .Tables.Add("DCD_SETUP")
                .Tables("DCD_SETUP").ResultColumns.Add("VALID_FROM")
                .Parameters.Add(New ParameterItem("DCD_SETUP", "PRODUCT_ID", "dsPRODUCT_ID", productID, ParameterDirection.Input, QueryOperatorType.Equals))
                ' The comparison is strictly greater than the server date's midnight, so a row
                ' valid from today does not match.
                .Parameters.Add(New ParameterItem("DCD_SETUP", "VALID_FROM", "dsVALID_FROM", App.ServerDateTime.Date, ParameterDirection.Input, QueryOperatorType.GreaterThan))
            End With

            queryResult = App.Execute(request)
            ' Exactly one result table with at least one row is required. Any other outcome,
            ' including a failed query, returns False.
            If queryResult.Success AndAlso
                queryResult.DataSet IsNot Nothing AndAlso
                queryResult.DataSet.Tables.Count = 1 AndAlso
                queryResult.DataSet.Tables(0).Rows.Count > 0 Then
                Return True
            End If
            Return False

        End Function

        ''' <summary>
        ''' Runs the echeck path. Unlike the card path, there is no reuse of a stored answer, and
        ''' the amounts are always reset afterwards.
        ''' </summary>
        Private Function PerformEcheckAuthorization(ByRef Message As String) As Boolean

            _AuthCode = String.Empty
            _AuthReference = String.Empty
            CreditCardAuthorizationFailedIssue.Assert(False, Me, String.Empty, False)
            ' The auth code, reference and message come back by reference, as in the card path.
            Dim batchId As Long = CreditCardInterface.AuthorizeECheck(Me, Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId, Me.Application, _AuthCode, _AuthReference, Message)
            'Reset the deposit balance and related amounts
            ResetAuthorizationValues(Message, _AuthCode, _AuthReference)
            SetCreditCardAuthCode(_AuthCode, Message)
            Return StringsEqual(Message, "Approved")

        End Function

        ''' <summary>
        ''' The Boolean controls only whether a success issue is asserted. It has no effect on which
        ''' authorizations are attempted.
        ''' </summary>
        Public Overrides Function AuthorizeCreditCard(addAuthorizationOrRejectionValidationIssue As Boolean) As Boolean

            Dim strMessage As String = String.Empty
            ' AuthorizeCreditCardAndSave sets this flag after running pre-validation itself, so
            ' the check is not repeated.
            If Not Me._ReceiptPreValidated Then
                Dim msg As String = Me.PreValidateCreditCardReceipt()
                If msg.Length > 0 Then
                    'Creating a validation issue if credit card information is invalid means that we will lose the rest of the validation
                    'issues that have been created in the process.  See CALNENIXCode-17981 for further information on this.
                    Return False
                End If
            End If

            ' Deferred amounts and transaction types are reset before any branch, so the deposit
            ' and deferred values used below are fresh.
            ResetDeferredAmountAndTransctionTypes()

            ' Only one branch runs: credit card, echeck, or the third deposit-only kind. A receipt
            ' of none of these returns False because strMessage stays empty.
            If Me.CreditCardFlag Then

                'Verify whether to perform a manual authorization
                If Me.CCManualAuthFlag AndAlso Me.CCManualAuthorizationCode.Length > 0 Then
                    ' Manual authorization runs only when a manual code was entered and replaces
                    ' the whole verify, sale and pre-auth sequence below.
                    If Not PerformCreditCardAuthorization(RequestType.ManualAuth, strMessage) Then
                        CreditCardAuthorizationFailedIssue.Assert(True, Me, strMessage, False)
                        ' CCManualAuthFlag is read-only in the schema, so it is unlocked just long
                        ' enough to clear the flag after a failure, then locked again for insert
                        ' and update.
                        Me.Schema.Item("CCManualAuthFlag").IsReadOnly.OnInsert = False
                        Me.Schema.Item("CCManualAuthFlag").IsReadOnly.OnUpdate = False
                        Me.CCManualAuthFlag = False
                        Me.Schema.Item("CCManualAuthFlag").IsReadOnly.OnInsert = True
                        Me.Schema.Item("CCManualAuthFlag").IsReadOnly.OnUpdate = True
                        Me.CCManualAuthorizationCode = String.Empty
                        Return False
                    End If
                    'Perform real credit card authorization
                Else
                    ' A verification-only call is made when money is due, the receipt is not
                    ' pre-settled, the decrypted card number is numeric and card verification is
                    ' configured.
                    If (ActualDepositAmount > 0 OrElse ActualDeferredAmount > 0) AndAlso Not IsPreSettled AndAlso Not String.IsNullOrEmpty(CCReferenceDecrypted) AndAlso Functions.IsNumeric(CCReferenceDecrypted) AndAlso PerformCardVerificationBeforeAuthorize() Then
                        ' A failed verification stops the process only when the message starts
                        ' with this exact text. Other failures let the sale and pre-auth steps
                        ' still run.
                        If Not PerformCreditCardAuthorization(RequestType.AuthOnly, strMessage) AndAlso Not String.IsNullOrEmpty(strMessage) AndAlso strMessage.StartsWith("Your Credit Card cannot be charged at this time.") Then
                            CreditCardAuthorizationFailedIssue.Assert(True, Me, strMessage, False)
                            Return False
                        End If
                    End If

                    'Preauthorize credit card
                    If ActualDepositAmount > 0 Then
                        ' The message is cleared so the sale result is not confused with the
                        ' verification result.
                        strMessage = String.Empty
                        If PerformCreditCardAuthorization(RequestType.PreSale, strMessage) Then
                            'Deposit only, create CC Profile only for PaymentTowardsRecurring for Cybersource
                            If Me.BatchDetailInfo.PaymentHandlerString = "CYBERSOURCE" AndAlso (Me.IsPaymentTowardsRecurringGift() OrElse Me.AutoRenewToCCFlag AndAlso (Me.OrderNumberAndLinesForAutoRenew IsNot Nothing AndAlso Me.OrderNumberAndLinesForAutoRenew.Count > 0) OrElse CreditCardInterface.IsCCProfileAlwaysCreate(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId)) Then

                                ' A customer profile is created from the sale's auth reference
                                ' only for this handler, and only for a recurring gift payment, an
                                ' auto-renew with order lines, or a merchant set to always create
                                ' profiles.
                                CreateCustomerProfile(_AuthReference)
                            End If
                            ' This handler may return a replacement card number, so the receipt's
                            ' reference is updated after each approved step.
                            If Me.BatchDetailInfo.PaymentHandlerString.ToLower = "vantiv" Then
                                UpdateCCReferenceForVantiv()
                            End If

                        Else
                            CreditCardAuthorizationFailedIssue.Assert(True, Me, strMessage, False)
                            Return False
                        End If
                    End If

                    'Preauthorize and expire credit card if needed
                    If ActualDeferredAmount > 0 Then
                        strMessage = String.Empty
                        ' The deferred part is held as a pre-authorization rather than charged
                        ' now.
                        If PerformCreditCardAuthorization(RequestType.PreAuthorization, strMessage) Then
                            'Deferred only, create CC Profile
                            Me.DeferredCCAuthExpDate =
                            App.ServerDateTime.AddDays(CreditCardInterface.AuthorizationHoldPeriod(Me.BatchDetailInfo.PaymentHandlerString, Me.BatchDetailInfo.MerchantId))
                            ' Unlike the sale step, a deferred pre-auth always creates a customer
                            ' profile. Its hold expires at the server time plus the handler's hold
                            ' period in days.
                            CreateCustomerProfile(_AuthReference)
                            If Me.BatchDetailInfo.PaymentHandlerString.ToLower = "vantiv" Then
                                UpdateCCReferenceForVantiv()
                            End If
                        Else
                            ' A failed pre-auth asserts the issue but does not return early. The
                            ' final message comparison still reports the failure.
                            CreditCardAuthorizationFailedIssue.Assert(True, Me, strMessage, False)
                        End If
                    End If
                End If

                'clearing issue from collection if pre-authorization was success
                If Not _ReceiptPreValidated AndAlso addAuthorizationOrRejectionValidationIssue AndAlso Not Me.ValidationIssues.Contains(CreditCardAuthorizationFailedIssue.GetKey(Me)) Then
                    ' The success issue is asserted only when the caller asked for it, no failure
                    ' issue is recorded, and pre-validation was not done by
                    ' AuthorizeCreditCardAndSave, which asserts success itself after saving.
                    CreditCardAuthorizationSucessful.Assert(True, Me, _AuthCode, _AuthReference)
                End If

            ElseIf Me.IsEcheckReceipt Then
                ' establish the real deposit, given that the deferred has been set by pre-validation
                If Me.ValidationIssues.ErrorCount = 0 Then
                    ' The deposit is derived only when validation left no errors. Example: an
                    ' amount of 100.00 with 30.00 deferred gives a deposit of 70.00, rounded in
                    ' the receipt's currency.
                    Me.BaseDepositAmount = Common.Currency.Round(BaseAmount - BaseDeferredAmount, BaseCurrency)
                    ActualDepositAmount = Common.Currency.Round(ActualAmount - ActualDeferredAmount, CurrencyCode)
                End If
                If Not PerformEcheckAuthorization(strMessage) Then
                    ' Unlike the card failures, this assertion passes True as its last argument.
                    CreditCardAuthorizationFailedIssue.Assert(True, Me, strMessage, True)

                    Return False
                End If
            ElseIf Me.IsPayPalReceipt Then
                ' establish the real deposit, given that the deferred has been set by pre-validation
                If Me.ValidationIssues.ErrorCount = 0 Then
                    ' Same derivation of the deposit as in the echeck branch.
                    Me.BaseDepositAmount = Common.Currency.Round(BaseAmount - BaseDeferredAmount, BaseCurrency)
                    ActualDepositAmount = Common.Currency.Round(ActualAmount - ActualDeferredAmount, CurrencyCode)
                End If
                'Deposit only
                If ActualDepositAmount > 0 Then
                    ' Only the deposit is authorized in this branch. No pre-authorization is made
                    ' for a deferred amount.
                    If PerformCreditCardAuthorization(RequestType.PreSale, strMessage) Then
                    Else
                        CreditCardAuthorizationFailedIssue.Assert(True, Me, strMessage, False)

                        Return False
                    End If
                End If

                'clearing issue from collection if pre-authorization was success
                If Not _ReceiptPreValidated AndAlso addAuthorizationOrRejectionValidationIssue AndAlso Not Me.ValidationIssues.Contains(CreditCardAuthorizationFailedIssue.GetKey(Me)) Then
                    ' Same success-issue rule as in the credit-card branch.
                    CreditCardAuthorizationSucessful.Assert(True, Me, _AuthCode, _AuthReference)
                End If
            End If

            ' strMessage holds the result of the last step that ran. Example: if the sale was
            ' approved and the deferred pre-auth failed, the message is the pre-auth failure and
            ' the result is False.
            Return StringsEqual(strMessage, "Approved")

        End Function
        ''' <summary>
        ''' Copies a replacement card number returned by the processor into the receipt, along with
        ''' its partial number, when a matching request answer is found.
        ''' </summary>
        Private Sub UpdateCCReferenceForVantiv()
            ' Without a card reference and an auth reference, no stored answer can be matched.
            If Not String.IsNullOrEmpty(Me.CCReference) AndAlso Not String.IsNullOrEmpty(Me._AuthReference) Then
                Dim creditCardRequestAnswers As API.CreditCardInfo.ICreditCardReqAnswers
                'Looking for CcReqAnswers with ReceiptNumber and AuthReference whose card number was replaced.
                creditCardRequestAnswers = CType([Global].GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers"), API.CreditCardInfo.ICreditCardReqAnswers)
                ' The answers are narrowed to this receipt and this authorization, so another
                ' receipt's card change is not picked up.
                creditCardRequestAnswers.Filter.Add("ReceiptNumber", CStr(Me.ReceiptNumber))
                creditCardRequestAnswers.Filter.Add("AuthReference", Me._AuthReference)
                creditCardRequestAnswers.Filter.Add(New API.Core.FilterItem("REQ_TYPE_CODE IN('PRE-SALE','PRE-AUTH')"))
                ' Only answers whose stored account number differs from the original number are
                ' kept, which means the number was replaced.
                creditCardRequestAnswers.Filter.Add(New API.Core.FilterItem("CC_ACCT_NO <> ORIGINAL_CC_ACCT_NO"))
                creditCardRequestAnswers.Fill()
                If creditCardRequestAnswers.Count > 0 Then
                    'because CCReference property is readonly at business object level
                    Dim wasReadOnly As Boolean = Me.Schema.Item("CCReference").IsReadOnly.OnInsert
                    ' The current read-only settings are saved so they can be restored exactly
                    ' after the temporary unlock, instead of being forced to True.
                    Dim wasReadOnlyPartialCCReference As Boolean = Me.Schema.Item("PartialCCAccountNumber").IsReadOnly.OnInsert
                    Me.Schema.Item("CCReference").IsReadOnly.OnInsert = False
                    Me.Schema.Item("PartialCCAccountNumber").IsReadOnly.OnInsert = False
                    Me.CCReference = creditCardRequestAnswers.Item(0).CCAcctNumber
                    Me.PartialCCAccountNumber = Functions.GetPartialCreditCardNo(Me.CCReference)
                    ' Only the OnInsert setting is changed and restored, so this update relies on
                    ' the receipt being in an insert state.
                    Me.Schema.Item("CCReference").IsReadOnly.OnInsert = wasReadOnly
                    Me.Schema.Item("PartialCCAccountNumber").IsReadOnly.OnInsert = wasReadOnlyPartialCCReference
                End If
            End If
        End Sub

        ''' <summary>
        ''' Delegates with False, so no success issue is asserted after saving.
        ''' </summary>
        Public Overrides Function AuthorizeCreditCardAndSave() As Boolean
            Return AuthorizeCreditCardAndSave(False)
        End Function

        ''' <summary>
        ''' Authorize credit card and save data.
        ''' </summary>
        ''' <param name="addAuthorizationOrRejectionValidationIssue">See AuthorizeCreditCard for more information.</param>
        ''' <returns></returns>
        Public Overrides Function AuthorizeCreditCardAndSave(addAuthorizationOrRejectionValidationIssue As Boolean) As Boolean


            ' Starts True and becomes False only when the receipt status is not "A" after
            ' authorization.
            Dim isValidToSave As Boolean = True
            Dim isSaveSuccessful As Boolean = False

            ' Marks the receipt as authorizing for the whole call and clears the mark at the end.
            Me._IsAuthorising = True
            'check validation before authorization, we should not authorize if pre-validation failed
            If Me.PreValidateCreditCardReceipt.Length = 0 Then

                ' The flag makes AuthorizeCreditCard skip its own pre-validation and its own
                ' success issue for the duration of the call, and it is cleared right after.
                Me._ReceiptPreValidated = True
                AuthorizeCreditCard(addAuthorizationOrRejectionValidationIssue)
                ' AuthorizeCreditCard's return value is ignored here. The receipt status and the
                ' failure issue decide whether the receipt is saved.
                Me._ReceiptPreValidated = False

                'this check is needed if we are calling authorize and save from my account page due to auth fallback
                If Not StringsEqual(Me.ReceiptStatusCodeString, "A") Then
                    ' A receipt whose status did not become "A" is never saved, even when no
                    ' failure issue is recorded.
                    isValidToSave = False
                End If
                If isValidToSave AndAlso Me.RootObject.Container IsNot Nothing Then
                    ' A recorded failure issue blocks the save. Without a container, nothing is
                    ' saved and the method returns False.
                    If Not Me.ValidationIssues.Contains(CreditCardAuthorizationFailedIssue.GetKey(Me)) Then
                        isSaveSuccessful = Me.RootObject.Container.Save
                        If isSaveSuccessful AndAlso addAuthorizationOrRejectionValidationIssue Then
                            ' The success issue is asserted and then immediately withdrawn, so it
                            ' is raised for this save without staying on the receipt.
                            CreditCardAuthorizationSucessful.Assert(True, Me, _AuthCode, _AuthReference)
                            CreditCardAuthorizationSucessful.Assert(False, Me, "")
                        End If
                    End If
                End If
            End If
            ' The return value reports the save only, so a failed pre-validation also returns
            ' False.
            Me._IsAuthorising = False

            Return isSaveSuccessful
        End Function

        ''' <summary>
        ''' Returns "INSERT" when a new card of record was created, "ERROR" when none could be
        ''' created, and "UPDATE" otherwise, including when no card data or payor is present.
        ''' </summary>
        Public Overrides Function SaveCreditCardOfRecord() As String
            Dim returnCode As String
            Dim cardOfRecord As ICustomerCreditCard
            Dim authRef As String

            ' "UPDATE" is the default, so a receipt lacking card data still reports "UPDATE"
            ' without creating anything.
            returnCode = "UPDATE"
            authRef = String.Empty
            If Me.CCReferenceDecrypted.Length > 0 AndAlso
            Me.CCExpirationDate > Date.MinValue AndAlso
            Me.PayorCustomer IsNot Nothing Then

                Dim customerCCProfile As ICustomerCreditCardProfile = Me.GetCustomerCreditCardProfile()
                ' When the processor has no profile, the auth reference of the first approved
                ' PRE-AUTH or *SALE answer is used to create one. If there is no such answer, an
                ' empty reference is passed.
                If customerCCProfile Is Nothing Then
                    For Each ccr As ICreditCardReqAnswer In Me.CreditCardReqAnswers
                        ' EndsWith covers both PRE-SALE and any other request type code ending in
                        ' SALE.
                        If ccr.ApprovedFlag = True AndAlso (ccr.ReqTypeCode = "PRE-AUTH" OrElse ccr.ReqTypeCode.EndsWith("SALE")) Then
                            authRef = ccr.AuthReference
                            Exit For
                        End If
                    Next
                    'profile not available in cc processing system. try to create one
                    Me.CreateCustomerProfile(authRef)
                End If

                ' The payor's card of record is built from the receipt's card fields. A Nothing
                ' result is the only error signal.
                cardOfRecord = Me.PayorCustomer.CreateCreditCardOfRecord(Me.ReceiptTypeCodeString, Me.CCReferenceDecrypted, Me.CCExpirationDate, Me.CCName, Me.CCAddress1, Me.CCCity, Me.CCState, Me.CCPostalCode, Me.CCCountryCode, Me.CCStartDate, Me.CCIssuerNumber)
                ' A card already on record keeps the "UPDATE" code.
                If cardOfRecord Is Nothing Then
                    returnCode = "ERROR"
                ElseIf cardOfRecord.IsNewObjectFlag Then
                    returnCode = "INSERT"
                End If
            End If
            ' Cards are saved here only for an existing receipt that has a payor.
            If Not Me.IsNewObjectFlag AndAlso Not StringsEqual(returnCode, "ERROR") AndAlso Me.PayorCustomer IsNot Nothing AndAlso Me.PayorCustomer.CreditCards.Count > 0 Then
                ' Cards are saved only for an existing receipt whose card-of-record step did not
                ' fail. For a new receipt, the cards are left to be saved elsewhere.
                Me.PayorCustomer.CreditCards.Save()
            End If
            ' The code is returned even when the card save above was skipped.
            Return returnCode
        End Function

        ''' <summary>
        ''' The base request set is cast to the concrete RequestSet type so the posting request can
        ''' be appended to it. It is added after the base commands, so posting runs after the
        ''' receipt's own save requests.
        ''' </summary>
        Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
            Dim requestSet As CALNENIX.DataAccess.RequestSet = CType(MyBase.GetCommands, CALNENIX.DataAccess.RequestSet)
            Me.AddReceiptPostingRequest(requestSet)
            Return requestSet
        End Function

    End Class
End Namespace
