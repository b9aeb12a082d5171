' Reverses a posted AR receipt, and fills a receipt's credit card fields from the payor's card of
' record. ReverseReceiptAndSave first settles any charge-back question and cancels pending
' recycled authorizations. It then offsets each posted receipt, transfer or deferred-payment
' transaction, adjusts the open batch detail totals through UpdateBatchDetailCountAndAmount, and
' saves the root container. The three RetrieveCreditCardOfRecord overloads match a card or profile
' against the batch's detail lines by payment handler, merchant and receipt type. The profile-id
' overload finds candidate receipt types with getSavedCreditCardReceiptTypes and passes the first
' match to the three-argument overload. Each retrieval clears its validation issues first and
' raises them again when no card can be applied, so callers read the outcome from both the
' returned string and the issue list.
Imports CALNENIX.API.CoreFunctionality
Imports System.Text
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.AccountingInfo
Imports CALNENIX.API.Generated.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.API.Core.BusinessObjectCollection
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.CCProcessingInterface
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Base.CreditCardInfo
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Enumerations.CreditCardInfo
Imports CALNENIX.API.Base.Validation
Imports CALNENIX.Enumerations.ControlInfo
Imports CALNENIX.API.ControlInfo

Namespace AccountingInfo

    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

        ''' <summary>
        ''' Reversal runs in a fixed order: charge-back confirmation, then cancellation of recycled
        ''' authorizations, then offsetting transactions, then the batch totals and the save. Each
        ''' early exit stops before any transaction is touched, and it is only the recycling step
        ''' that can send cancellations before stopping. The final result is "SUCCESS" or "FAILURE",
        ''' depending only on the container save.
        ''' </summary>
        Public Overrides Function ReverseReceiptAndSave(ByVal TransactionDate As Date, ByVal Comments As String) As String
            Dim result As String = "VALIDATION"


            ' A charge-back reversal needs an answer on a validation issue. On the first call the
            ' issue is raised and the method stops. The caller must record a response and call
            ' again, and only a YES response lets the reversal continue.
            If IsChargeBack Then
                Dim chargeBackIssueKey As String = CALNENIX.API.Base.AccountingInfo.ChargeBackSettledCreditCardReceiptIssue.GetKey(Me)
                ' The issue is only asserted when it is not yet in the list, so a response
                ' recorded on an earlier call is not replaced by a fresh, unanswered issue.
                If Me.ValidationIssues.IndexOf(chargeBackIssueKey) < 0 Then
                    CALNENIX.API.Base.AccountingInfo.ChargeBackSettledCreditCardReceiptIssue.Assert(True, Me, IIf(IsCreditCardReceipt, "Credit Card", "Paypal"))
                End If

                If Me.ValidationIssues.IndexOf(chargeBackIssueKey) >= 0 Then
                    If Not Me.ValidationIssues(chargeBackIssueKey).Responded Then
                        Return False
                    Else
                        'NO   

                        If Me.ValidationIssues(chargeBackIssueKey).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.NO Then
                            ' On a NO answer the issue is withdrawn, so the next reversal attempt
                            ' asks the question again instead of reusing the refusal.
                            CALNENIX.API.Base.AccountingInfo.ChargeBackSettledCreditCardReceiptIssue.Assert(False, Me, IIf(IsCreditCardReceipt, "Credit Card", "Paypal"))
                            Return False
                        Else
                            'YES
                        End If
                    End If
                End If
            End If

            ' A non-minimum end date means authorization recycling is still active. Every recorded
            ' answer must have an authorization reference before the reversal can go on.
            If Me.AuthorizationRecyclingEndDate <> Date.MinValue Then
                For Each creditCardReqAnswer As CALNENIX.API.Generated.CreditCardInfo.CreditCardReqAnswer In Me.Children("CreditCardReqAnswers")
                    If Not String.IsNullOrEmpty(creditCardReqAnswer.AuthReference) Then
                        ' Sends a Cancel secondary transaction for the answer's recorded actual
                        ' and base amounts, using the answer's own receipt numbers and profile id.
                        Me.CreditCardInterface.PerformSecondaryTransaction(creditCardReqAnswer.OrganizationId, creditCardReqAnswer.OrganizationUnitId, creditCardReqAnswer.CreditCardReqAnswerId, creditCardReqAnswer.CustomerCreditCardProfileId, CALNENIX.Enumerations.CreditCardInfo.RequestType.Cancel, creditCardReqAnswer.ActualAmount, creditCardReqAnswer.BaseAmount, String.Empty, creditCardReqAnswer.ReceiptNumber, creditCardReqAnswer.OriginalReceiptNumber, 0, "FAR003b", String.Empty, 0.0D, "N")
                        ' Assigning Nothing to a Date sets it to Date.MinValue, so the check above
                        ' is false on later calls. Cancellations already sent for earlier answers
                        ' in this loop stay sent even if a later answer stops the reversal.
                        Me.AuthorizationRecyclingEndDate = Nothing
                    Else
                        ' An answer without an authorization reference is still waiting for a
                        ' recycling response, so the receipt cannot be reversed yet and the method
                        ' returns before saving.
                        Global.CALNENIX.API.Base.AccountingInfo.PendingRecyclingResponseIssue.Assert(True, Me, "receipt", "reversed")
                        Return False

                    End If
                Next creditCardReqAnswer
            End If

            result = String.Empty
            ' Posted type 1, 3 and 9 transactions are copied into an array first, because the loop
            ' below adds new transactions to Me.Transactions and must not enumerate the collection
            ' it is growing.
            Dim countOfRevesedArTransactionArray(-1) As CALNENIX.API.AccountingInfo.IARTransaction
            Dim postedTransactions As New ArrayList()
            'now reverse counts and Amounts
            For Each arTrans As CALNENIX.API.AccountingInfo.IARTransaction In Me.Transactions
                Select Case arTrans.TransactionTypeCodeString
                    Case "1", "3", "9"
                        ' Unposted transactions are skipped, so only amounts already posted get an
                        ' offsetting entry.
                        If arTrans.PostedFlag Then
                            postedTransactions.Add(arTrans)
                        End If
                End Select
            Next
            countOfRevesedArTransactionArray = CType(postedTransactions.ToArray(GetType(CALNENIX.API.AccountingInfo.IARTransaction)), CALNENIX.API.AccountingInfo.IARTransaction())
            ' The receipt status is switched to code "C" before the offsetting rows are built, so
            ' it is set even if the later save fails and returns "FAILURE".
            Me.ReceiptStatusCode = Me.ReceiptStatusCode.List("C").ToCodeObject
            Dim arReversedTransaction As CALNENIX.API.AccountingInfo.IARTransaction
            For Each arTrans As CALNENIX.API.AccountingInfo.IARTransaction In countOfRevesedArTransactionArray
                ' Type 9 rows are not offset by a new row. The existing transaction with the same
                ' ARTransactionNumber has its base, actual and payment amounts set to zero in
                ' place.
                If StringsEqual(arTrans.TransactionTypeCodeString, "9") Then
                    arReversedTransaction = CType(Me.Transactions.FindObject("ARTransactionNumber", arTrans.ARTransactionNumber), CALNENIX.API.AccountingInfo.IARTransaction)
                    If Not arReversedTransaction Is Nothing Then
                        arReversedTransaction.BaseAmount = 0
                        arReversedTransaction.ActualAmount = 0
                        arReversedTransaction.PaymentAmount = 0
                    End If
                Else
                    ' Types 1 and 3 get a new transaction that copies the original's order,
                    ' customer, invoice and currency data and carries negated amounts. For
                    ' example, an actual amount of 150.00 becomes -150.00, so the pair nets to
                    ' zero.
                    arReversedTransaction = Me.Transactions.CreateNew
                    With arReversedTransaction
                        .OrderNumber = arTrans.OrderNumber
                        .OrderLineNumber = arTrans.OrderLineNumber
                        .ProductId = arTrans.ProductId
                        .Subsystem = arTrans.Subsystem
                        ' Batch choice: if either date is Date.MinValue, the batch is left unset.
                        ' A reversal dated the same day as the receipt stays in the receipt's
                        ' batch, and a reversal on any other day goes to the current financial
                        ' batch only when it is an Adjustment batch.
                        If Me.ReceiptDate.Date = Nothing OrElse TransactionDate.Date = Nothing Then
                        ElseIf Me.ReceiptDate.Date = TransactionDate.Date Then
                            .Batch = Batch
                        ElseIf Me.ReceiptDate.Date = Nothing OrElse TransactionDate.Date = Nothing Then
                        ElseIf Me.ReceiptDate.Date <> TransactionDate.Date Then
                            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso _
                            [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToString = BatchType.Adjustment.ToString Then
                                .Batch = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId
                            Else
                                ' With no Adjustment batch open for this organization and unit, a
                                ' reversal on a different day gets a null batch instead of the
                                ' receipt's own batch.
                                .SetNull("Batch")
                            End If
                        End If

                        .TransactionDate = TransactionDate
                        ' The application code comes from the global "PaymentApplication"
                        ' placeholder and is upper-cased, whatever the application of the original
                        ' transaction.
                        .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper
                        .OrganizationId = arTrans.OrganizationId
                        .OrganizationUnitId = arTrans.OrganizationUnitId
                        .InvoiceNumber = arTrans.InvoiceNumber
                        .InvoiceDate = arTrans.InvoiceDate
                        .BillMasterCustomerId = arTrans.BillMasterCustomerId
                        .BillSubCustomerId = arTrans.BillSubCustomerId
                        .ShipMasterCustomerId = arTrans.ShipMasterCustomerId
                        .ShipSubCustomerId = arTrans.ShipSubCustomerId
                        .ReceiptNumber = arTrans.ReceiptNumber
                        .TransactionTypeCode = arTrans.TransactionTypeCode.List(arTrans.TransactionTypeCodeString).ToCodeObject
                        .Xrate = arTrans.Xrate
                        .XrateDate = arTrans.XrateDate
                        .ActualCurrencyCode = arTrans.ActualCurrencyCode
                        .BaseAmount = arTrans.BaseAmount * -1
                        .ActualAmount = arTrans.ActualAmount * -1
                        .PaymentCurrencyCode = arTrans.PaymentCurrencyCode
                        .PaymentXrate = arTrans.PaymentXrate
                        .PaymentAmount = arTrans.PaymentAmount * -1
                        ' The offsetting row starts unposted. Only the originals were selected for
                        ' having PostedFlag set.
                        .PostedFlag = False
                        ' The comment prefix follows the copied type code: "1" is a receipt, "3" a
                        ' transfer, and anything else is labelled a deferred payment. The caller's
                        ' comments are appended after the prefix.
                        Select Case .TransactionTypeCodeString
                            Case "1"
                                .Comments = "Receipt Reversed " & Comments
                            Case "3"
                                .Comments = "Transfer Reversed " & Comments
                            Case Else
                                .Comments = "Deferred Payment Reversed " & Comments
                        End Select

                        ' The original GL transaction number is carried over, so the reversal
                        ' stays linked to the same GL entry.
                        .GLTransactionNumber = arTrans.GLTransactionNumber
                    End With
                    Me.Transactions.Add(arReversedTransaction)
                End If
            Next
            ' Batch totals are adjusted before the save, so the values
            ' UpdateBatchDetailCountAndAmount stores can be saved together with the reversal.
            UpdateBatchDetailCountAndAmount()

            ' Without a container nothing is saved and the result is "FAILURE", even though the
            ' in-memory transactions and status have already changed.
            If Not Me.RootObject.Container Is Nothing AndAlso Me.RootObject.Container.Save() Then
                result = "SUCCESS"
            Else
                result = "FAILURE"
            End If
            Return result
        End Function

        ''' <summary>
        ''' The date checked is the current Adjustment batch's date when such a batch exists.
        ''' Otherwise it is the later of today's server date and the receipt date; for example, a
        ''' receipt dated the 12th checked on the 10th uses the 12th.
        ''' </summary>
        Public Overrides Function IsTransferDateValid() As Boolean
            Dim currentDate As Date
            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) _
            AndAlso [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode = "ADJUSTMENT" Then
                currentDate = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
            Else
                If Global.App.ServerDateTime.Date < ReceiptDate Then
                    currentDate = ReceiptDate
                Else
                    currentDate = Global.App.ServerDateTime.Date
                End If
            End If
            ' The date is valid when the Assert call returns False. That call also receives the
            ' organization's GL close date and the receipt date.
            Return Not Global.CALNENIX.API.Base.AccountingInfo.InvalidTransactionDateForReceiptTransferIssue.Assert(Me, currentDate, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).GLCloseDate, ReceiptDate)
        End Function

        ''' <summary>
        ''' Same test as IsTransferDateValid, but it uses the caller's reversal date directly
        ''' instead of deriving one from the batch or the server clock.
        ''' </summary>
        Public Overrides Function IsReversalDateValid(ByVal ReversalDate As Date) As Boolean
            Return Not Global.CALNENIX.API.Base.AccountingInfo.InvalidTransactionDateForReceiptReversalIssue.Assert(Me, ReversalDate, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).GLCloseDate, ReceiptDate)
        End Function
        ''' <summary>
        ''' Works out the batch detail totals that remain after this receipt is removed, but only
        ''' for the financial batch currently open for this context. The result is kept in private
        ''' fields and _UpdateBatchDetail is set; the batch detail objects themselves are not
        ''' changed here.
        ''' </summary>
        Private Sub UpdateBatchDetailCountAndAmount()
            ' When no financial batch exists for the context, currentBatch stays empty. A receipt
            ' whose Batch is also empty then passes the next check.
            Dim currentBatch As String = String.Empty
            If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                currentBatch = [Global].FinancialBatches.Item(Me.BusinessContext.OrgId,
                                                         Me.BusinessContext.OrgUnitId).BatchId
            End If
            ' A receipt in any other batch, or one belonging to another organization or unit,
            ' leaves the stored totals untouched.
            If Batch <> currentBatch Then Return
            If OrganizationId <> Me.BusinessContext.OrgId OrElse OrganizationUnitId <> Me.BusinessContext.OrgUnitId Then Return

            ' Totals are recalculated only while the batch is in Entry or Balanced status.
            If BatchInfo.BatchStatus = CALNENIX.Enumerations.AccountingInfo.BatchStatus.Entry _
                     OrElse BatchInfo.BatchStatus = CALNENIX.Enumerations.AccountingInfo.BatchStatus.Balanced Then

                ' Only the first detail that matches on organization, unit, batch, receipt type
                ' and currency is used. If none matches, nothing is recorded and the flag stays
                ' unset.
                For Each Detail As IARBatchDetail In BatchInfo.Details
                    If Detail.OrganizationId = OrganizationId AndAlso Detail.OrganizationUnitId = OrganizationUnitId _
                    AndAlso Detail.Batch = Batch AndAlso Detail.ReceiptTypeCodeString = ReceiptTypeCodeString _
                    AndAlso Detail.CurrencyCodeString = CurrencyCode Then

                        ' Example: a detail with count 5 and base total 1000.00, less a receipt of
                        ' 200.00, gives a count of 4 and a base total of 800.00. Deferred amounts
                        ' are reduced the same way.
                        Me._CalculatedCount = CType(Detail.CalculatedCount - 1, Long)
                        Me._BaseCalculatedAmount = Detail.BaseCalculatedAmount - BaseAmount
                        Me._ActualCalculatedAmount = Detail.ActualCalculatedAmount - ActualAmount

                        Me._BaseDeferredAmount = Detail.BaseDeferredAmount - BaseDeferredAmount
                        Me._ActualDeferredAmount = Detail.ActualDeferredAmount - ActualDeferredAmount

                        Me._UpdateBatchDetail = True
                        Return
                    End If

                Next
            End If
        End Sub

        ''' <summary>
        ''' Returns the receipt types the payor has used with credit cards: a UNION of the
        ''' customer's saved cards and the card info on orders billed to the payor, both in this
        ''' receipt's organization and unit. SQL UNION also removes duplicate codes.
        ''' </summary>
        Private Function getSavedCreditCardReceiptTypes(ByVal CustomerCreditCardProfileId As Long) As DataSet
            Dim strQuery As New System.Text.StringBuilder
            With strQuery
                .Append("SELECT RECEIPT_TYPE_CODE FROM CUS_CREDIT_CARD (nolock) WHERE ORG_ID = ")
                ' Organization, unit and master customer id are passed through QuoteString. The
                ' sub customer id and profile id are appended as numbers.
                .Append(CALNENIX.Common.Functions.QuoteString(Me.OrganizationId))
                .Append(" AND ORG_UNIT_ID =  ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.OrganizationUnitId))
                .Append(" AND MASTER_CUSTOMER_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.PayorCustomer.MasterCustomerId))
                .Append(" AND SUB_CUSTOMER_ID = ")
                .Append(Me.PayorCustomer.SubCustomerId.ToString)
                ' A profile id of zero or less drops the profile filter, so every receipt type
                ' saved for the customer is returned.
                If CustomerCreditCardProfileId > 0 Then
                    .Append(" AND CUS_CREDIT_CARD_PROFILE_ID = ")
                    .Append(CustomerCreditCardProfileId.ToString)
                End If

                ' The second half repeats the same customer and profile filters against order card
                ' info, joined to the order master to reach the billing customer.
                .Append(" UNION SELECT OD.RECEIPT_TYPE_CODE FROM ORDER_DETAIL_CC_INFO OD (nolock) inner join ORDER_MASTER OM (nolock) ON OD.ORDER_NO = OM.ORDER_NO WHERE OM.ORG_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.OrganizationId))
                .Append(" AND OM.ORG_UNIT_ID =  ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.OrganizationUnitId))
                .Append(" AND OM.BILL_MASTER_CUSTOMER_ID = ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.PayorCustomer.MasterCustomerId))
                .Append(" AND OM.BILL_SUB_CUSTOMER_ID = ")
                .Append(Me.PayorCustomer.SubCustomerId.ToString)
                If CustomerCreditCardProfileId > 0 Then
                    .Append(" AND OD.CUS_CREDIT_CARD_PROFILE_ID = ")
                    .Append(CustomerCreditCardProfileId.ToString)
                End If


            End With


            ' The query runs through ReturnDataTableQuery under the request name
            ' "CC_RECEIPT_TYPES". Callers test the returned DataSet for Nothing and for exactly
            ' one table.
            Dim request As New CALNENIX.DataAccess.SimpleRequest("CC_RECEIPT_TYPES", strQuery.ToString(), Nothing)
            Return Me.ReturnDataTableQuery(request)
        End Function

        ''' <summary>
        ''' Applies the payor's credit card of record that belongs to the current organization and
        ''' unit to this receipt. It returns "SUCCESS" once card details are copied, or an empty
        ''' string with a validation issue raised when no card fits the receipt type.
        ''' </summary>
        Public Overrides Function RetrieveCreditCardOfRecord() As String
            Dim errorString As String = String.Empty
            Dim errorStringForChangeCCType As String = String.Empty
            Dim resultString As String = String.Empty
            Dim NewCustomerCCReceiptTypeCoade As String = String.Empty
            Dim canChangeReceiptType As Boolean = False

            'Reset the UI

            CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(False, Me)
            ' Whether the receipt type may be switched is captured once here and used for every
            ' card below. It is read before the change-receipt-type issue is cleared on the next
            ' line.
            canChangeReceiptType = CanChangeReceiptTypeToCreditCardOfRecord()
            ChangeReceiptTypeToCreditCardOfRecordIssue.Assert(False, Me, "")

            If Me.MasterCustomerId.Length > 0 Then


                'get credit card info if required
                If Not Me.PayorCustomer Is Nothing Then
                    ' Cards are visited in collection order, and the first one whose details are
                    ' copied ends the loop through the Exit For further down.
                    For Each ccard As CALNENIX.API.CustomerInfo.ICustomerCreditCard In Me.PayorCustomer.CreditCards
                        If ccard.OrganizationId = Me.BusinessContext.OrgId AndAlso _
                            ccard.OrganizationUnitId = Me.BusinessContext.OrgUnitId Then

                            For Each cardProfile As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile In ccard.CustomerCreditCardProfiles
                                ' When multiple profiles are not allowed, every profile of the
                                ' card is tried. Otherwise only the profile the card itself points
                                ' to is tried.
                                If Not Global.App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles OrElse cardProfile.CustomerCreditCardProfileId = ccard.CustomerCreditCardProfileId Then

                                    For Each batchDetailCh As CALNENIX.API.AccountingInfo.IARBatchDetail In Me.BatchInfo.Details
                                        ' First pass: a batch detail matches when payment handler,
                                        ' merchant id and vendor, and the card's exact receipt
                                        ' type all agree.
                                        If StringsEqual(cardProfile.PaymentHandlerString, batchDetailCh.PaymentHandlerString) AndAlso
                                            StringsEqual(cardProfile.MerchantId, batchDetailCh.Vendor) AndAlso
                                            StringsEqual(ccard.ReceiptTypeCodeString, batchDetailCh.ReceiptTypeCodeString) Then

                                            ' The matched code is not reset between cards, so a
                                            ' match found for one card carries into the checks
                                            ' made for later cards.
                                            NewCustomerCCReceiptTypeCoade = batchDetailCh.ReceiptTypeCodeString
                                            Exit For
                                        End If
                                    Next
                                    If Not String.IsNullOrEmpty(NewCustomerCCReceiptTypeCoade) Then
                                        Exit For
                                    End If
                                End If
                            Next
                            ' Second pass, used only when the exact type found nothing: match on
                            ' the card type of the receipt types instead, so a batch line with a
                            ' different receipt code for the same card type can still be chosen.
                            If String.IsNullOrEmpty(NewCustomerCCReceiptTypeCoade) Then
                                For Each cardProfile As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile In ccard.CustomerCreditCardProfiles
                                    If Not Global.App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles OrElse cardProfile.CustomerCreditCardProfileId = ccard.CustomerCreditCardProfileId Then
                                        For Each batchDetailCh As CALNENIX.API.AccountingInfo.IARBatchDetail In Me.BatchInfo.Details
                                            If StringsEqual(cardProfile.PaymentHandlerString, batchDetailCh.PaymentHandlerString) AndAlso
                                                StringsEqual(cardProfile.MerchantId, batchDetailCh.Vendor) AndAlso
                                                StringsEqual(ccard.ReceiptTypeInfo.CreditCardTypeCodeString, batchDetailCh.ReceiptTypeInfo.CreditCardTypeCodeString) Then

                                                NewCustomerCCReceiptTypeCoade = batchDetailCh.ReceiptTypeCodeString
                                                Exit For
                                            End If
                                        Next
                                    End If
                                    If Not String.IsNullOrEmpty(NewCustomerCCReceiptTypeCoade) Then
                                        Exit For
                                    End If
                                Next
                            End If


                            ' The card is applied when the receipt has no type yet, already has
                            ' the matched type, or the type may be changed. Otherwise the card's
                            ' receipt type description is kept for the issue raised after the
                            ' loop.
                            If Me.ReceiptTypeCodeString.Length = 0 OrElse StringsEqual(Me.ReceiptTypeCodeString, NewCustomerCCReceiptTypeCoade) OrElse canChangeReceiptType Then
                                Me.CCReferenceDecrypted = String.Empty
                                If Not StringsEqual(Me.ReceiptTypeCodeString, NewCustomerCCReceiptTypeCoade) Then
                                    Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(NewCustomerCCReceiptTypeCoade).ToCodeObject
                                End If
                                ' The test is repeated after the assignment, so card details are
                                ' copied only when the receipt now carries the matched type.
                                If StringsEqual(Me.ReceiptTypeCodeString, NewCustomerCCReceiptTypeCoade) Then

                                    Me.CCReferenceDecrypted = ccard.CCReferenceDecrypted
                                    Dim readOnlyExp As Boolean = Me.ReadOnly("CCExpirationDate")
                                    Me.ReadOnly("CCExpirationDate") = False
                                    Me.CCExpirationDate = ccard.CCExpirationDate
                                    Me.ReadOnly("CCExpirationDate") = readOnlyExp

                                    Me.CCName = ccard.CCName
                                    Me.CCAddress1 = ccard.CCAddress1
                                    Me.CCCity = ccard.CCCity
                                    Me.CCState = ccard.CCState
                                    Me.CCPostalCode = ccard.CCPostalCode
                                    Me.CCCountryCode = ccard.CCCountryCode
                                    resultString = "SUCCESS"
                                    ' The profile id is set before GetCustomerCreditCardProfile is
                                    ' called on the next line.
                                    Me.CustomerCreditCardProfileId = ccard.CustomerCreditCardProfileId
                                    Me.ReadOnly("CCExpirationDate") = Not Me.GetCustomerCreditCardProfile.IsExpirationDateChangeAllowed
                                    Exit For
                                End If
                            Else
                                ' A match that could not be applied becomes a change-receipt-type
                                ' error. No match at all becomes a mismatch error. A later card
                                ' overwrites the description left by an earlier one.
                                If NewCustomerCCReceiptTypeCoade.Length > 0 Then
                                    errorStringForChangeCCType = ccard.ReceiptTypeCode.Description
                                Else
                                    errorString = ccard.ReceiptTypeCode.Description
                                End If
                            End If
                        End If
                    Next

                End If

            End If
            ' With no success, a change-type error takes precedence over a mismatch error.
            If resultString.Length = 0 Then
                If errorStringForChangeCCType.Length > 0 Then
                    ChangeReceiptTypeToCreditCardOfRecordIssue.Assert(True, Me, errorStringForChangeCCType)
                    ' After the change-type issue is raised, the method runs again if a change is
                    ' now allowed, so a change already answered can be applied at once. The return
                    ' value of that second run is discarded.
                    If CanChangeReceiptTypeToCreditCardOfRecord() Then
                        Me.RetrieveCreditCardOfRecord()
                    End If
                ElseIf errorString.Length > 0 Then
                    CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(True, Me)
                End If
            End If
            ' Any matched type is remembered and the card fields are made read-only, even when no
            ' card details were copied.
            If Not String.IsNullOrEmpty(NewCustomerCCReceiptTypeCoade) Then
                _CustomerCCReceiptTypeCoade = NewCustomerCCReceiptTypeCoade
                Me.SetCreditCardPropertiesReadOnly(True)

            End If
            Return resultString
        End Function

        ''' <summary>
        ''' Chooses the receipt type for one saved profile, then delegates to the three-argument
        ''' overload with ForceReceiptTypeChange set to True. If the profile cannot be found or no
        ''' receipt types are returned, it returns an empty string without raising an issue.
        ''' </summary>
        Public Overrides Function RetrieveCreditCardOfRecord(ByVal ccProfileId As Long) As String
            Dim resultString As String = String.Empty
            Dim NewCustomerCCReceiptTypeCoade As String = String.Empty
            'Reset the UI

            CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(False, Me)

            If Me.MasterCustomerId.Length > 0 Then
                'get credit card info if required
                If Not Me.PayorCustomer Is Nothing Then
                    Dim cardProfile As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile
                    cardProfile = CType(Me.PayorCustomer.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", ccProfileId), CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile)
                    ' A profile missing from the loaded collection causes one reload: IsFilled is
                    ' cleared so Fill reloads, and the lookup below is then repeated.
                    If cardProfile Is Nothing Then
                        Me.PayorCustomer.CustomerCreditCardProfiles.IsFilled = False
                        Me.PayorCustomer.CustomerCreditCardProfiles.Fill(False, True, False)
                    End If
                    cardProfile = CType(Me.PayorCustomer.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", ccProfileId), CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile)
                    If Not cardProfile Is Nothing Then
                        Dim receiptTypesDS As DataSet = Me.getSavedCreditCardReceiptTypes(ccProfileId)
                        If Not receiptTypesDS Is Nothing AndAlso receiptTypesDS.Tables.Count = 1 AndAlso receiptTypesDS.Tables(0).Rows.Count > 0 Then

                            ' Receipt types are tried in query order against the batch details,
                            ' and the first type that matches handler, merchant and vendor wins.
                            For Each receiptType As DataRow In receiptTypesDS.Tables(0).Rows

                                For Each batchDetailCh As CALNENIX.API.AccountingInfo.IARBatchDetail In Me.BatchInfo.Details
                                    If StringsEqual(cardProfile.PaymentHandlerString, batchDetailCh.PaymentHandlerString) AndAlso
                                        StringsEqual(cardProfile.MerchantId, batchDetailCh.Vendor) AndAlso
                                        StringsEqual(receiptType("RECEIPT_TYPE_CODE").ToString, batchDetailCh.ReceiptTypeCodeString) Then

                                        NewCustomerCCReceiptTypeCoade = batchDetailCh.ReceiptTypeCodeString
                                        Exit For
                                    End If
                                Next
                                If Not String.IsNullOrEmpty(NewCustomerCCReceiptTypeCoade) Then
                                    Exit For
                                End If
                            Next
                            ' No batch line takes any of the profile's receipt types, so the
                            ' mismatch issue is raised and the empty result is returned.
                            If String.IsNullOrEmpty(NewCustomerCCReceiptTypeCoade) Then
                                CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(True, Me)
                                Return resultString
                            End If

                            resultString = Me.RetrieveCreditCardOfRecord(ccProfileId, NewCustomerCCReceiptTypeCoade, True)
                        End If
                    End If


                End If

            End If

            Return resultString
        End Function

        ''' <summary>
        ''' Applies the given profile's details to the receipt under the given receipt type. Unlike
        ''' the parameterless overload, it copies from the profile itself, and
        ''' ForceReceiptTypeChange overrides the existing type.
        ''' </summary>
        Public Overrides Function RetrieveCreditCardOfRecord(ByVal ccProfileId As Long, _
                                                             ByVal ReceiptType As String, _
                                                             ByVal ForceReceiptTypeChange As Boolean) As String

            Dim errorString As String = String.Empty
            Dim errorStringForChangeCCType As String = String.Empty
            Dim resultString As String = String.Empty

            Dim canChangeReceiptType As Boolean = False

            'Reset the UI

            CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(False, Me)
            canChangeReceiptType = CanChangeReceiptTypeToCreditCardOfRecord()
            ChangeReceiptTypeToCreditCardOfRecordIssue.Assert(False, Me, "")

            If Me.MasterCustomerId.Length > 0 Then

                'get credit card info if required

                If Not Me.PayorCustomer Is Nothing Then
                    Dim deferredCustProfile As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile

                    deferredCustProfile = CType(Me.PayorCustomer.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", ccProfileId),
                                                CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile)

                    If deferredCustProfile Is Nothing Then
                        Me.PayorCustomer.CustomerCreditCardProfiles.IsFilled = False
                        Me.PayorCustomer.CustomerCreditCardProfiles.Fill(False, True, False)
                    End If

                    deferredCustProfile = CType(Me.PayorCustomer.CustomerCreditCardProfiles.FindObject("CustomerCreditCardProfileId", ccProfileId),
                                                CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile)

                    If Not deferredCustProfile Is Nothing Then
                        ' A receipt type code with no entry in the code list is reported as a
                        ' mismatch and leaves the receipt unchanged.
                        Dim receiptCode As CALNENIX.API.Core.ICode = Me.ReceiptTypeCode.List(ReceiptType).ToCodeObject
                        If receiptCode Is Nothing OrElse String.IsNullOrEmpty(receiptCode.Code) Then
                            errorString = ReceiptType
                        Else
                            ' Forcing or an allowed change lets a receipt that already has a
                            ' different type take the new one. Otherwise the current type's
                            ' description is kept for the change-type issue.
                            If Me.ReceiptTypeCodeString.Length = 0 OrElse StringsEqual(Me.ReceiptTypeCodeString, ReceiptType) OrElse ForceReceiptTypeChange OrElse canChangeReceiptType Then

                                Me.CCReferenceDecrypted = String.Empty
                                If Not StringsEqual(Me.ReceiptTypeCodeString, ReceiptType) Then
                                    Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(ReceiptType).ToCodeObject
                                End If
                                If StringsEqual(Me.ReceiptTypeCodeString, ReceiptType) Then
                                    ' The profile's CCReference is placed in CCReferenceDecrypted,
                                    ' and the country comes from the profile's code string.
                                    Me.CCReferenceDecrypted = deferredCustProfile.CCReference
                                    Dim readOnlyExp As Boolean = Me.ReadOnly("CCExpirationDate")
                                    Me.ReadOnly("CCExpirationDate") = False
                                    Me.CCExpirationDate = deferredCustProfile.CCExpirationDate
                                    Me.ReadOnly("CCExpirationDate") = readOnlyExp

                                    Me.CCName = deferredCustProfile.CCName
                                    Me.CCAddress1 = deferredCustProfile.CCAddress1
                                    Me.CCCity = deferredCustProfile.CCCity
                                    Me.CCState = deferredCustProfile.CCState
                                    Me.CCPostalCode = deferredCustProfile.CCPostalCode
                                    Me.CCCountryCode = deferredCustProfile.CCCountryCodeString
                                    resultString = "SUCCESS"
                                    Me.CustomerCreditCardProfileId = deferredCustProfile.CustomerCreditCardProfileId
                                    ' Here the profile is looked up by the id just assigned. The
                                    ' matched type is remembered and the card fields are made
                                    ' read-only only on success, which differs from the
                                    ' parameterless overload.
                                    Me.ReadOnly("CCExpirationDate") = Not Me.GetCustomerCreditCardProfile(Me.CustomerCreditCardProfileId).IsExpirationDateChangeAllowed
                                    _CustomerCCReceiptTypeCoade = ReceiptType
                                    SetCreditCardPropertiesReadOnly(True)
                                End If
                            Else
                                errorStringForChangeCCType = Me.ReceiptTypeCode.Description
                            End If
                        End If

                    End If

                End If

            End If
            ' Same reporting order as the parameterless overload. The retry repeats the call with
            ' the same arguments and discards its result.
            If resultString.Length = 0 Then
                If errorStringForChangeCCType.Length > 0 Then
                    ChangeReceiptTypeToCreditCardOfRecordIssue.Assert(True, Me, errorStringForChangeCCType)
                    If CanChangeReceiptTypeToCreditCardOfRecord() Then

                        Me.RetrieveCreditCardOfRecord(ccProfileId, ReceiptType, ForceReceiptTypeChange)
                    End If
                ElseIf errorString.Length > 0 Then
                    CreditCardOfRecordDoesNotMatchReceiptTypesIssue.Assert(True, Me)
                End If
            End If
            Return resultString
        End Function
    End Class
End Namespace
