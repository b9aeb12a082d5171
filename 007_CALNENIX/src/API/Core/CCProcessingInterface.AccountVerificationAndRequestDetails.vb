' Part of the credit card processing class: it turns payment handler responses into messages for
' the caller, and it builds, sends and records single gateway requests. Account verification runs
' either from a receipt or from explicit card details. When the gateway returns a failed status
' whose response code is in the handler's configured ACCOUNT_VERIFICATION_ERROR list, the current
' request record is marked with the error, and a fresh request record is added and saved through
' the ByRef collection and record. Void, settlement and reference transaction helpers take their
' inputs from a stored request record, send one request and return the response, turning any
' exception into Message text and a Nothing result. The other helpers copy billing description,
' point-of-sale and Paypal fields onto new records or requests, and build level 2 tax data,
' including a card acceptor tax id looked up from the organisation's customer record.
#Region " Imports "
Imports System.Linq
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.Services
Imports T4 = CALNENIX.Types
Imports CALNENIX.Enumerations

Imports Milerel.Logging
Imports System.Net
#End Region

Namespace API.Core

    Partial Public Class CCProcessingInterface
        Implements ICCProcessingInterface

#Region " Encapsulation "

        ''' <summary>
        ''' Picks the Message from a gateway response in a fixed order of priority. The
        ''' authorization code and reference are copied into the ByRef outputs only when the
        ''' response carries them, so values the caller already holds survive a Nothing response or
        ''' missing fields. A Message the caller passed in is kept as the fallback, and "Rejected"
        ''' is used only when that is empty too.
        ''' </summary>
        Private Overloads Sub ProcessResponse(ByVal response As CALNENIX.Server.UniversalPaymentHandler.Messages.Response, ByRef AuthCode As String, _
                                                ByRef AuthReference As String, ByRef Message As String)
            '#2922 - Change in processing response for CC errors - we will display error message returned in the Response ResponseMessage field unless the response is Null or ResponseMessage is Empty else the transaction will be rejected
            '#3053 - Change in processing response for CC errors - we will first check for errors in AuthorizationLog if null or empty nothing then display error message returned in the Response ResponseMessage field unless the response is Null or ResponseMessage is Empty else the transaction will be rejected

            If response IsNot Nothing Then
                ' A Nothing status counts as a failure with no response message: only
                ' AuthorizationLog or the incoming Message are used, and ResponseMessage is
                ' ignored on this branch.
                If response.TransactionStatus Is Nothing Then
                    If Not String.IsNullOrEmpty(response.AuthorizationLog) Then
                        Message = response.AuthorizationLog
                    Else
                        If String.IsNullOrEmpty(Message) Then Message = "Rejected"
                    End If
                ElseIf String.Compare(response.TransactionStatus, "SUCCESS", True) = 0 Then
                    ' The status match ignores case, so "success" also gives "Approved". An empty
                    ' status string is not Nothing, so it falls through to the failure branches;
                    ' for example, status "", log "" and ResponseMessage "Declined" give
                    ' "Declined".
                    Message = "Approved"
                ElseIf Not String.IsNullOrEmpty(response.AuthorizationLog) Then
                    ' For a failed status, AuthorizationLog takes priority over ResponseMessage.
                    Message = response.AuthorizationLog
                ElseIf response.ResponseMessage IsNot Nothing AndAlso response.ResponseMessage.Length > 0 Then
                    Message = response.ResponseMessage
                Else
                    If String.IsNullOrEmpty(Message) Then Message = "Rejected"
                End If
                ' Copied on every status, failures and a Nothing status included. Only Nothing is
                ' skipped, so an empty string from the response still overwrites the caller's
                ' value.
                If response.AuthorizationCode IsNot Nothing Then AuthCode = response.AuthorizationCode
                If response.TransactionReference IsNot Nothing Then AuthReference = response.TransactionReference
            Else
                ' With no response at all, the caller's own Message wins, otherwise "Rejected",
                ' and AuthCode and AuthReference keep the values the caller passed.
                If String.IsNullOrEmpty(Message) Then Message = "Rejected"
            End If
        End Sub

#End Region

#Region " Helper Methods "

        ''' <summary>
        ''' Runs account verification for a receipt. On a configured verification error, it marks
        ''' the current request record with the error and replaces the ByRef collection and record
        ''' with a newly added request built from the receipt, using the AuthReference the
        ''' verification call left behind. Returns False only when that replacement record was
        ''' saved. A success, an unlisted error code, a Nothing response or a failed save of the new
        ''' record all return True.
        ''' </summary>
        Private Function PerformAccountVerificationFromReceipt(ByVal RequestType As Enumerations.CreditCardInfo.RequestType, ByVal FARReceipt As IBusinessObject, ByRef CreditCardReqAnswers As IBusinessObjectCollection, ByRef CreditCardReqAnswer As IBusinessObject, ByRef response As CALNENIX.Server.UniversalPaymentHandler.Messages.Response, _
                                                               ByVal PreSettledFlag As Boolean, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String) As Boolean
            'Call the account verification service
            response = AccountVerificationFromReceipt(CreditCardReqAnswer, FARReceipt, PaymentHandler, MerchantId, Application, AuthReference, Message)
            ' All four tests must pass: a response exists, its status is non-empty, the status is
            ' not "SUCCESS", and its response code is listed for this handler. A failure with any
            ' other code leaves both records untouched.
            If response IsNot Nothing AndAlso Not String.IsNullOrEmpty(response.TransactionStatus) AndAlso response.TransactionStatus <> "SUCCESS" AndAlso IsZDAError(response.ResponseCode, CALNENIX.Global.InterfaceParameters.GetParamValue(PaymentHandler, "ACCOUNT_VERIFICATION_ERROR")) Then
                'Update Request to have Account_Verification Error
                UpdateCCPRequestAnswer(response, CreditCardReqAnswer, Message)
                ' The error is saved on the existing record before the collection variable is
                ' replaced; after the reassignment below, the caller's ByRef argument points at
                ' the new collection instead.
                CreditCardReqAnswers.Save()
                'Get Collection of CreditCardReqAnswers to add a Request
                CreditCardReqAnswers = CALNENIX.Global.GetCollection(FARReceipt.Container.BusinessContext.OrgId, FARReceipt.Container.BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.CreditCardInfo, Enumerations.CollectionName.CreditCardReqAnswers)
                'Add a new Request to perform a Refund
                CreditCardReqAnswer = CreditCardReqAnswers.AddNew()
                'Record credit card request information using the Customer Credit Card record.
                RecordCreditCardRequest(CreditCardReqAnswer,
                                        RequestType,
                                        PreSettledFlag,
                                        Application,
                                        FARReceipt,
                                        PaymentHandler,
                                        MerchantId,
                                        AuthReference,
                                        String.Empty)
                If CreditCardReqAnswers.Save() Then Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Checks a response code against a comma-separated list taken from interface parameters; a
        ''' null or empty list means no code counts as an error. The list is split on commas with no
        ''' trimming, so "101,102" becomes {"101","102"}, while "101, 102" keeps a leading space on
        ''' the second entry; the match itself is left to Utilities.StringInArr.
        ''' </summary>
        Private Function IsZDAError(ByVal ErrorNumber As String, ByVal AccountVerificationErrors As String) As Boolean
            If Not String.IsNullOrEmpty(AccountVerificationErrors) Then
                Dim errors As String() = AccountVerificationErrors.Split(",")
                If Utilities.StringInArr(ErrorNumber, errors) Then
                    Return True
                End If
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same verify-then-replace flow as the receipt version, but the request is built from
        ''' explicit card and address arguments, and the replacement record is filled from those
        ''' same arguments rather than from a receipt. The return rule is the same: False only when
        ''' the replacement request was saved, True otherwise.
        ''' </summary>
        Private Function PerformAccountVerification(ByRef CreditCardReqAnswers As IBusinessObjectCollection, ByRef CreditCardReqAnswer As IBusinessObject, ByRef response As CALNENIX.Server.UniversalPaymentHandler.Messages.Response, ByVal ReqTypeCode As String, _
                                                    ByVal OrgID As String, ByVal OrgUnitID As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, _
                                                    ByVal CCNumber As String, ByVal CCExpirationDate As Date, ByVal Cvv2Number As String, ByVal CreditCardType As String, _
                                                    ByVal CCName As String, ByVal AddressLine1 As String, ByVal City As String, ByVal State As String, _
                                                    ByVal Zip As String, ByVal Country As String, ByVal CCStartDate As Date, ByVal CCIssuerNumber As Integer, _
                                                    ByVal CustomerProfileID As String, ByVal Currency As String, ByVal PaymentHandler As String, _
                                                    ByVal MerchantId As String, ByVal Application As String, ByRef AuthCode As String, ByRef AuthReference As String, ByRef Message As String) As Boolean
            'Call the account verification service
            Dim request As New ThirdPartyInterfaces.PaymentHandlerInterface.AccountVerification()

            ' Common request fields come from the stored request record plus the card number and
            ' CVV2 passed in; card type and the original reference are set separately below.
            SetCreditCardRequestProperties(request,
                                           CreditCardReqAnswer,
                                           Application,
                                           CCNumber,
                                           Cvv2Number)
            request.CardType = CreditCardType
            ' Verifying against an existing stored profile sends the profile id with a "PROFILE"
            ' prefix; for example, CustomerProfileID "123" becomes "PROFILE123". Every other
            ' request type sends an empty reference.
            If ReqTypeCode = GetRequestTypeString(Enumerations.CreditCardInfo.RequestType.AccountVerificationOnExistingProfile) Then
                request.OriginalTransactionReference = "PROFILE" & CustomerProfileID
            Else
                request.OriginalTransactionReference = String.Empty
            End If
            Message = String.Empty
            ' Process fills the ByRef response and returns the message text, which becomes the
            ' ByRef Message later written to the record when a listed error occurs.
            Message = request.Process(response)
            If response IsNot Nothing AndAlso Not String.IsNullOrEmpty(response.TransactionStatus) AndAlso response.TransactionStatus <> "SUCCESS" AndAlso IsZDAError(response.ResponseCode, CALNENIX.Global.InterfaceParameters.GetParamValue(PaymentHandler, "ACCOUNT_VERIFICATION_ERROR")) Then
                'Update Request to have Account_Verification Error
                UpdateCCPRequestAnswer(response, CreditCardReqAnswer, Message)
                ' The error is saved on the current record first. The fresh collection is then
                ' opened with the OrgID and OrgUnitID arguments, not a receipt's business context,
                ' and most of the fill arguments are fixed zeros, empty strings, False or
                ' Date.MinValue.
                CreditCardReqAnswers.Save()
                'Get Collection of CreditCardReqAnswers to add a Request
                CreditCardReqAnswers = CALNENIX.Global.GetCollection(OrgID, OrgUnitID, Enumerations.NamespaceEnum.CreditCardInfo, Enumerations.CollectionName.CreditCardReqAnswers)
                'Add a new Request to perform a Refund
                CreditCardReqAnswer = CreditCardReqAnswers.AddNew()
                'Record credit card request information using the Customer Credit Card record.
                FillCreditCardRequestRecord(CreditCardReqAnswer, OrgID, OrgUnitID, MasterCustomerId, SubCustomerId, AddressLine1, City, State, Zip, Country, String.Empty, 0, 0, 0, CCNumber, CCExpirationDate,
                                            CCName, CCStartDate, CCIssuerNumber, 1, 1, Currency, PaymentHandler, MerchantId, ReqTypeCode, String.Empty, 0, False, String.Empty, String.Empty, CustomerProfileID, String.Empty, String.Empty, Application,
                                 String.Empty, String.Empty, 0, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, Date.MinValue, String.Empty, CreditCardType)
                If CreditCardReqAnswers.Save() Then Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Processes a void for the specified authorization.
        ''' </summary>
        ''' <param name="CreditCardReqAnswer">The CreditCardReqAnswer business object to be created.</param>
        ''' <param name="Message">The error message in case of failure of void.</param>
        Private Function ProcessVoidAuthorization(ByVal CreditCardReqAnswer As IBusinessObject, ByRef Message As String) As CALNENIX.Server.UniversalPaymentHandler.Messages.Response
            ' Any exception, including one thrown by Process, is reported through Message and a
            ' Nothing return, so callers must check for Nothing before reading the response.
            Try
                Dim response As CALNENIX.Server.UniversalPaymentHandler.Messages.Response = Nothing
                Dim request As New ThirdPartyInterfaces.PaymentHandlerInterface.VoidAuthorization()
                ' Every input comes from the stored request record: the void targets its
                ' OriginalAuthReference with the same handler and merchant, and the logon is
                ' resolved from that handler and merchant pair.
                request.AuthReference = CreditCardReqAnswer.GetPropertyValue("OriginalAuthReference")
                request.PaymentHandler = CreditCardReqAnswer.GetPropertyValue("PaymentHandler")
                request.MerchantID = CreditCardReqAnswer.GetPropertyValue("MerchantId")
                request.MerchantLogon = MerchantLogon(CreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswer.GetPropertyValue("MerchantId"))
                Message = request.Process(response)
                ' The returned message text replaces the response's own TransactionStatus, so
                ' callers read the void outcome from that field. This assignment relies on Process
                ' having set response; if it has not, the catch below returns Nothing with the
                ' exception text.
                response.TransactionStatus = Message
                Return response
            Catch e As Exception
                Message = e.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Processes a Settlement for specific authorized PREAUTH request.
        ''' </summary>
        ''' <param name="CreditCardReqAnswer">The CreditCardReqAnswer business object to be created.</param>
        ''' <param name="Message">The error message in case of failure of settlement.</param>
        Private Function ProcessSettlement(ByVal CreditCardReqAnswer As IBusinessObject, ByRef Message As String) As CALNENIX.Server.UniversalPaymentHandler.Messages.Response
            Try
                Dim response As CALNENIX.Server.UniversalPaymentHandler.Messages.Response = Nothing
                Dim request As New ThirdPartyInterfaces.PaymentHandlerInterface.Settlement()
                request.AuthReference = CreditCardReqAnswer.GetPropertyValue("OriginalAuthReference")
                request.PaymentHandler = CreditCardReqAnswer.GetPropertyValue("PaymentHandler")
                request.MerchantID = CreditCardReqAnswer.GetPropertyValue("MerchantId")
                request.MerchantLogon = MerchantLogon(CreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswer.GetPropertyValue("MerchantId"))
                ' Amount and currency are the record's ActualAmount and CurrencyCode as stored.
                ' Unlike the void, the response status is returned exactly as the handler set it.
                request.CreditCardTransactionAmount = CreditCardReqAnswer.GetPropertyValue("ActualAmount")
                request.CreditCardTransactionCurrency = CreditCardReqAnswer.GetPropertyValue("CurrencyCode")
                Message = request.Process(response)
                Return response
            Catch e As Exception
                Message = e.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Processes a reference transaction using the profile ID for the specified account.
        ''' </summary>
        ''' <param name="CreditCardReqAnswer">The CreditCardReqAnswer business object to be created.</param>
        ''' <param name="Message">The error message in case of failure of sale processing.</param>
        Private Function ProcessReferenceTransaction(ByVal CreditCardReqAnswer As IBusinessObject, ByRef Message As String) As CALNENIX.Server.UniversalPaymentHandler.Messages.Response
            Try
                Dim response As CALNENIX.Server.UniversalPaymentHandler.Messages.Response = Nothing
                Dim request As New ThirdPartyInterfaces.PaymentHandlerInterface.ReferenceTransaction()
                Dim FARReceipts As IBusinessObjectCollection
                Dim ReceiptNumber As Long
                ' For a reference transaction, the record's OriginalAuthReference field holds the
                ' profile id to charge, not an authorization reference.
                request.ProfileID = CreditCardReqAnswer.GetPropertyValue("OriginalAuthReference")
                request.PaymentHandler = CreditCardReqAnswer.GetPropertyValue("PaymentHandler")
                request.MerchantID = CreditCardReqAnswer.GetPropertyValue("MerchantId")
                request.MerchantLogon = MerchantLogon(CreditCardReqAnswer.GetPropertyValue("PaymentHandler"), CreditCardReqAnswer.GetPropertyValue("MerchantId"))
                request.CreditCardTransactionAmount = CreditCardReqAnswer.GetPropertyValue("ActualAmount")
                request.CreditCardTransactionCurrency = CreditCardReqAnswer.GetPropertyValue("CurrencyCode")
                ' The request record's own id is sent as the order reference, which ties the
                ' gateway transaction back to this record.
                request.CalnenixOrderNoReference = CreditCardReqAnswer.GetPropertyValue("CreditCardReqAnswerId")
                ' Month and year are each derived from the single stored CCExpirationDate.
                request.CreditCardExpMonth = ExpirationMonth(CreditCardReqAnswer.GetPropertyValue("CCExpirationDate"))
                request.CreditCardExpYear = ExpirationYear(CreditCardReqAnswer.GetPropertyValue("CCExpirationDate"))
                SetCustomBillingDescriptionToRequest(request, CreditCardReqAnswer)
                ' Only this handler code gets level 2 data, which needs the receipt linked to the
                ' request through its ReceiptNumber.
                If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" Then
                    Dim orgId As String = CreditCardReqAnswer.Container.BusinessContext.OrgId
                    Dim orgUnitId As String = CreditCardReqAnswer.Container.BusinessContext.OrgUnitId
                    FARReceipts = CALNENIX.Global.GetCollectionReadOnly(orgId, orgUnitId, Enumerations.NamespaceEnum.AccountingInfo, Enumerations.CollectionName.ARReceipts)
                    ReceiptNumber = CreditCardReqAnswer.GetPropertyValue("ReceiptNumber")
                    With FARReceipts
                        ' With no positive ReceiptNumber, no receipt is loaded and no level 2
                        ' data is added.
                        If ReceiptNumber > 0 Then
                            .Filter.Add("ReceiptNumber", ReceiptNumber)
                            .Fill()
                            If .Count > 0 Then
                                ' Only the first matching receipt is used, and tax comes from the
                                ' deferred tax path (UseDeferredTax True). If CreateNewLevel2Info
                                ' rejects the tax ratio it returns Nothing, and
                                ' SetLevel2InfoToRequest then adds nothing.
                                SetLevel2InfoToRequest(request, CreateNewLevel2Info(FARReceipts(0), CreditCardReqAnswer, True))
                            End If
                        End If
                    End With
                End If

                ' Billing description and level 2 entries travel in the request's extended data,
                ' so they must be added before Process sends the request.
                Message = request.Process(response)

                Return response
            Catch e As Exception
                Message = e.Message
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Set custom billing descriptions (CCBillingDescription, CCPhoneBillingDescription, CCURLBillingDescription, CCCityBillingDescription)
        ''' </summary>
        Private Sub SetCustomBillingDescriptionToCCPReqAns(ByVal PaymentHandler As String, ByVal NewCreditCardReqAnswer As Object, ByVal OriginalBussinessObject As IBusinessObject)
            ' Copies the four billing description fields only for this handler code and only when
            ' the main description is set; the phone, URL and city values are then copied as they
            ' are, even if empty. NewCreditCardReqAnswer is typed Object, so these property
            ' assignments are resolved at run time, and a misspelt name fails only when executed.
            If PaymentHandler = "VANTIV" AndAlso Not String.IsNullOrEmpty(OriginalBussinessObject.GetPropertyValue("CCBillingDescription")) Then
                'Save custom billing descriptions
                NewCreditCardReqAnswer.CCBillingDescription = OriginalBussinessObject.GetPropertyValue("CCBillingDescription")
                NewCreditCardReqAnswer.CCPhoneBillingDescription = OriginalBussinessObject.GetPropertyValue("CCPhoneBillingDescription")
                NewCreditCardReqAnswer.CCURLBillingDescription = OriginalBussinessObject.GetPropertyValue("CCURLBillingDescription")
                NewCreditCardReqAnswer.CCCityBillingDescription = OriginalBussinessObject.GetPropertyValue("CCCityBillingDescription")
            End If
        End Sub

        ''' <summary>
        ''' Set InfoSpecifies that the transaction is being carried out using a point-of-sale device when refunding a sale for CreditCardReqAnswer
        ''' </summary>
        Private Sub SetPOSToCCPReqAns(ByVal PaymentHandler As String, ByVal NewCreditCardReqAnswer As Object, ByVal OriginalBussinessObject As IBusinessObject)
            ' A non-empty POSTrackData on the original marks the new record as a point-of-sale
            ' transaction. Only the flag and the terminal id are carried over, not the track data
            ' itself.
            If PaymentHandler = "VANTIV" AndAlso Not String.IsNullOrEmpty(OriginalBussinessObject.GetPropertyValue("POSTrackData")) Then
                NewCreditCardReqAnswer.POSFlag = True
                'Save the Terminal id
                NewCreditCardReqAnswer.POSTerminalID = OriginalBussinessObject.GetPropertyValue("POSTerminalID")
            End If
        End Sub

        ''' <summary>
        ''' Add to CreditCardReqAnswer PayPal information used in Secure Acceptance services to keep a relation between PayPal transaction and original sale requested
        ''' </summary>
        Private Sub SetPayPalInformationToCCPReqAns(ByVal PaymentHandler As String, ByVal NewCreditCardReqAnswer As Object, ByVal OriginalBussinessObject As IBusinessObject)
            ' The transaction id alone decides whether the three Paypal fields are copied; token
            ' and payor id are copied even when empty.
            If Not String.IsNullOrEmpty(OriginalBussinessObject.GetPropertyValue("PaypalTransactionId")) Then
                'Save PayPal information to CCPReqAns
                NewCreditCardReqAnswer.PaypalToken = OriginalBussinessObject.GetPropertyValue("PaypalToken")
                NewCreditCardReqAnswer.PaypalPayorId = OriginalBussinessObject.GetPropertyValue("PaypalPayorId")
                NewCreditCardReqAnswer.PaypalTransactionId = OriginalBussinessObject.GetPropertyValue("PaypalTransactionId")

            End If
        End Sub

        ''' <summary>
        ''' Set custom billing descriptions (BILLING_DESCRIPTION, BILLING_DESCRIPTION_PHONE, BILLING_DESCRIPTION_URL, BILLING_DESCRIPTION_CITY)  when a Request is created 
        ''' </summary>
        Private Sub SetCustomBillingDescriptionToRequest(ByVal Request As Object, ByVal CreditCardReqAnswer As IBusinessObject)
            ' The three extra descriptions are sent only alongside a main CCBillingDescription.
            ' Each is added under its own key only when non-empty, so a record with just a phone
            ' description sends nothing. Request is Object, so AddToExtendData is bound at run
            ' time.
            If CreditCardReqAnswer IsNot Nothing Then
                If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" Then
                    If Not String.IsNullOrEmpty(CreditCardReqAnswer.GetPropertyValue("CCBillingDescription")) Then
                        'Add Custom Billing Descriptions if it is specified
                        Request.AddToExtendData("BILLING_DESCRIPTION", CreditCardReqAnswer.GetPropertyValue("CCBillingDescription"))
                        If Not String.IsNullOrEmpty(CreditCardReqAnswer.GetPropertyValue("CCPhoneBillingDescription")) Then Request.AddToExtendData("BILLING_DESCRIPTION_PHONE", CreditCardReqAnswer.GetPropertyValue("CCPhoneBillingDescription"))
                        If Not String.IsNullOrEmpty(CreditCardReqAnswer.GetPropertyValue("CCURLBillingDescription")) Then Request.AddToExtendData("BILLING_DESCRIPTION_URL", CreditCardReqAnswer.GetPropertyValue("CCURLBillingDescription"))
                        If Not String.IsNullOrEmpty(CreditCardReqAnswer.GetPropertyValue("CCCityBillingDescription")) Then Request.AddToExtendData("BILLING_DESCRIPTION_CITY", CreditCardReqAnswer.GetPropertyValue("CCCityBillingDescription"))
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Set level 2 information of customer and tax when a Request is being created 
        ''' </summary>
        Private Sub SetLevel2InfoToRequest(ByVal Request As Object, ByVal CreditCardLevel2Info As IBusinessObject)
            ' A Nothing level 2 record adds no entries; otherwise each of the three values is
            ' added on its own when non-empty.
            If CreditCardLevel2Info IsNot Nothing Then
                If Not String.IsNullOrEmpty(CreditCardLevel2Info.GetPropertyValue("CustomerReferenceId")) Then
                    Request.AddToExtendData("CUSTOMER_REFERENCE_ID", CreditCardLevel2Info.GetPropertyValue("CustomerReferenceId"))
                End If
                If Not String.IsNullOrEmpty(CreditCardLevel2Info.GetPropertyValue("TaxAmount")) Then
                    Request.AddToExtendData("TAX_AMOUNT", CreditCardLevel2Info.GetPropertyValue("TaxAmount"))
                End If
                If Not String.IsNullOrEmpty(CreditCardLevel2Info.GetPropertyValue("CardAcceptorTaxId")) Then
                    Request.AddToExtendData("CARD_ACCEPTOR_TAX_ID", CreditCardLevel2Info.GetPropertyValue("CardAcceptorTaxId"))
                End If
            End If
        End Sub

        ''' <summary>
        ''' Calculate the tax amount based on a valid range 
        ''' </summary>
        Private Function CreateNewLevel2Info(ByVal FARReceipt As IBusinessObject, ByVal CreditCardReqAns As IBusinessObject, Optional ByVal UseDeferredTax As Boolean = False) As IBusinessObject
            Dim level2CC As IBusinessObject = Nothing
            Dim CardType As String
            Dim CreditCardLevel2InfoList As IBusinessObjectCollection
            ' Tax source: the class's DeferredTaxAmount when UseDeferredTax is set, the receipt's
            ' TotalDeferredTax for a PRE-AUTH request, and the receipt's TotalDepositTax
            ' otherwise.
            Dim TaxAmount As Decimal = 0.0
            Dim IsPreAuth As Boolean = True
            'Calculate Tax amount
            If UseDeferredTax Then
                TaxAmount = DeferredTaxAmount
            ElseIf CreditCardReqAns.GetPropertyValue("ReqTypeCode") = "PRE-AUTH" Then
                TaxAmount = FARReceipt.GetPropertyValue("TotalDeferredTax")
            Else
                TaxAmount = FARReceipt.GetPropertyValue("TotalDepositTax")
            End If
            Dim creditCardAmount As Decimal = CreditCardReqAns.GetPropertyValue("ActualAmount")
            If (creditCardAmount > 0) _
                AndAlso Not String.IsNullOrEmpty(TaxAmount) _
                AndAlso (TaxAmount > 0) Then
                ' Ratio of tax to charged amount; for example, tax 8 on ActualAmount 100 gives
                ' 0.08. A zero or negative amount or tax skips the record entirely, which also
                ' keeps this division from dividing by zero.
                Dim IntendedTaxPercent As Decimal = TaxAmount / creditCardAmount
                'Validate new card type o CCPReqAnse card type
                CardType = CreditCardReqAns.GetPropertyValue("NewCardType")
                ' A new card type on the request takes precedence over its stored CardType.
                If String.IsNullOrEmpty(CardType) Then CardType = CreditCardReqAns.GetPropertyValue("CardType")
                ' AndAlso binds tighter than OrElse, so each card code is paired with its own
                ' range: "MC" needs 0.001 < ratio < 0.3, "VI" needs 0.001 < ratio < 0.22, and an
                ' empty or any other code passes with no range check. For example, a ratio of 0.25
                ' passes for "MC" but fails for "VI", and the method then returns Nothing.
                If String.IsNullOrEmpty(CardType) _
                    OrElse String.Equals(CardType, "MC") AndAlso CDbl(IntendedTaxPercent) > 0.001 AndAlso CDbl(IntendedTaxPercent) < 0.3 _
                    OrElse String.Equals(CardType, "VI") AndAlso CDbl(IntendedTaxPercent) > 0.001 AndAlso CDbl(IntendedTaxPercent) < 0.22 _
                    OrElse Not (String.Equals(CardType, "MC") OrElse String.Equals(CardType, "VI")) Then
                    'Create new level 2 information record based on calculated tax amount
                    CreditCardLevel2InfoList = CALNENIX.Global.GetCollection(FARReceipt.Container.BusinessContext.OrgId, FARReceipt.Container.BusinessContext.OrgUnitId, Enumerations.NamespaceEnum.CreditCardInfo, Enumerations.CollectionName.CreditCardLevel2InfoList)
                    If CreditCardLevel2InfoList IsNot Nothing Then
                        ' The new record takes its operator alias from the receipt; its customer
                        ' reference is the request's MasterCustomerId, and its card acceptor tax
                        ' id is looked up from the organisation's customer record.
                        CreditCardLevel2InfoList.AddModOperatorAlias = FARReceipt.AddModOperatorAlias
                        level2CC = CreditCardLevel2InfoList.AddNew()
                        With CObj(level2CC)
                            .CustomerReferenceId = CreditCardReqAns.GetPropertyValue("MasterCustomerId")
                            .CreditCardReqAnswerId = CreditCardReqAns.GetPropertyValue("CreditCardReqAnswerId")
                            .CardAcceptorTaxID = GetCardAcceptorTaxId(FARReceipt.Container.BusinessContext.OrgId, FARReceipt.Container.BusinessContext.OrgUnitId)
                            .TaxAmount = TaxAmount
                            .ReceiptNumber = FARReceipt.GetPropertyValue("ReceiptNumber")
                        End With
                        ' The record is saved here, before it is returned, so the caller receives
                        ' a stored record whose values SetLevel2InfoToRequest can copy into a
                        ' request.
                        CreditCardLevel2InfoList.Save()
                    End If
                End If
            End If
            ' Nothing when the amount or tax is not positive, the ratio is out of range for the
            ' card code, or no collection was obtained.
            Return level2CC
        End Function

        ''' <summary>
        ''' Returns the cached object only when exactly one entry matches the filters; zero or
        ''' several matches give Nothing.
        ''' </summary>
        Private Function GetCachedObject(ByVal type As Type, ByVal params As CacheFilterItem()) As IBusinessObject
            Dim BOCCache As IBusinessObjectCollection
            BOCCache = CacheLoader.LoadBOCFromCache(type, params)
            If BOCCache.Count = 1 Then
                Return BOCCache.Item(0)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Resolves the tax id through two exact lookups: the organisation unit for OrgID and
        ''' OrgUnitID, then the customer it points to by MasterCustomerId and SubCustomerId. If
        ''' either lookup does not find exactly one row, the result is an empty string.
        ''' </summary>
        Private Function GetCardAcceptorTaxId(ByVal OrgID As String, ByVal OrgUnitID As String) As String
            'Retrieve Card Acceptor Tax ID from the MerchantInformation
            Dim FederalTaxId As String = String.Empty
            Dim Customer As IBusinessObject
            Dim CustomerCollection As IBusinessObjectCollection
            Dim OrganizationCollection As IBusinessObjectCollection

            OrganizationCollection = CALNENIX.Global.GetCollectionReadOnly(OrgID, OrgUnitID, Enumerations.NamespaceEnum.ApplicationInfo, Enumerations.CollectionName.ApplicationOrganizationUnits)
            OrganizationCollection.Filter.Add("OrganizationID", OrgID)
            OrganizationCollection.Filter.Add("OrganizationUnitID", OrgUnitID)
            OrganizationCollection.Fill()
            If OrganizationCollection.Count = 1 Then
                CustomerCollection = CALNENIX.Global.GetCollectionReadOnly(OrgID, OrgUnitID, Enumerations.NamespaceEnum.CustomerInfo, Enumerations.CollectionName.Customers)
                CustomerCollection.Filter.Add("MasterCustomerId", CObj(OrganizationCollection(0)).MasterCustomerId)
                CustomerCollection.Filter.Add("SubCustomerId", CObj(OrganizationCollection(0)).SubCustomerId)
                CustomerCollection.Fill()
                If (CustomerCollection.Count = 1) Then
                    Customer = CustomerCollection(0)
                    FederalTaxId = Customer.GetPropertyValue("FederalTaxId")
                    ' VB string equality treats Nothing as equal to an empty string, so a missing
                    ' FederalTaxId also falls back to VATId.
                    If FederalTaxId = String.Empty Then
                        FederalTaxId = Customer.GetPropertyValue("VATId")
                    End If

                End If
            End If

            Return FederalTaxId
        End Function


#End Region


    End Class

End Namespace
