' Builds payment-handler request objects for credit card pre-sales, manual authorizations,
' customer profile creation, account verification and refunds, and copies handler responses back
' onto answer business objects. Each request function creates its request object, fills the shared
' card fields through SetCreditCardRequestProperties, adds extended data such as billing
' descriptors, POS data and level 2 information only when the PaymentHandler property is VANTIV or
' JETPAY, then calls Process, which yields a message string and the Response that is handed back.
' AddAdditionalResponse and UpdateEcheckRequestAnswer work the other way, reading a Response and
' setting schema properties on the answer object, with empty or missing response values skipped.
Imports Milerel.DataServices.Common
Imports CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface
Imports CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface.Enumerations
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace API.Core
Partial Public Class CCProcessingInterface
    Implements ICCProcessingInterface


#Region " Credit card processing "

    ''' <summary>
    ''' Only VANTIV responses are read; for any other handler, or a Nothing response, the answer
    ''' object is left unchanged. Each additional response key is copied to its schema property only
    ''' when it is non-empty.
    ''' </summary>
    Private Sub AddAdditionalResponse(ByVal response As Response, ByRef creditCardReqAnswer As IBusinessObject, ByVal PaymentHandler As String, ByVal ReqTypeCode As String)
        If PaymentHandler = "VANTIV" Then   ' currently we are getting this information from Vantiv only
            With creditCardReqAnswer
                If response IsNot Nothing Then
                    Dim affluenceIndicator As String = response.GetAdditionalResponse("AFFLUENCE")
                    If Not String.IsNullOrEmpty(affluenceIndicator) Then
                        .SetPropertyValue(.Schema("AffluenceIndicator"), affluenceIndicator)
                    End If

                    Dim prepaidCardFlag As String = response.GetAdditionalResponse("PREPAID")
                    If Not String.IsNullOrEmpty(prepaidCardFlag) Then
                        .SetPropertyValue(.Schema("PrepaidCardFlag"), prepaidCardFlag)
                    End If

                    Dim sourceCountry As String = response.GetAdditionalResponse("ISSUER_COUNTRY")
                    If Not String.IsNullOrEmpty(sourceCountry) Then
                        .SetPropertyValue(.Schema("SourceCountry"), sourceCountry)
                        ' The "<country>" placeholder is replaced inside the Response object
                        ' itself, so any later reader of response.ResponseMessage sees the country
                        ' description instead of the placeholder.
                        If Not String.IsNullOrEmpty(response.ResponseMessage) Then
                            If response.ResponseMessage.Contains("<country>") Then
                                response.ResponseMessage = response.ResponseMessage.Replace("<country>", GetCountryDescription(CStr(.GetPropertyValue("OrganizationId")), CStr(.GetPropertyValue("OrganizationUnitId")), sourceCountry))
                            End If
                        End If
                    End If

                    Dim cardHolderType As String = response.GetAdditionalResponse("CARDHOLDER_TYPE")
                    If Not String.IsNullOrEmpty(cardHolderType) Then
                        .SetPropertyValue(.Schema("CardHolderType"), cardHolderType)
                    End If

                    Dim newtoken As String = response.GetAdditionalResponse("NEW_TOKEN")
                    ' The existing account number supplies the middle digits when a new masked
                    ' card number is assembled below.
                    Dim oldtoken As String = CStr(.GetPropertyValue("CCAcctNumber"))
                    Dim newcardnumber As String = response.GetAdditionalResponse("NEW_CARD_NUMBER")
                    Dim newExpirationDate As String = response.GetAdditionalResponse("NEW_EXPIRATION_DATE")

                    If Not String.IsNullOrEmpty(response.GetAdditionalResponse("NEW_CARD_TYPE")) Then
                        .SetPropertyValue(.Schema("NewCardType"), response.GetAdditionalResponse("NEW_CARD_TYPE"))
                    End If

                    If Not String.IsNullOrEmpty(newtoken) Then
                        .SetPropertyValue(.Schema("NewRequestToken"), newtoken)
                        ' The new number is built from the new prefix, the old number's middle and
                        ' the new token's last four characters. For example, a 6-character prefix
                        ' and a 16-character old number take old characters 6 through 11 (16 - 6 -
                        ' 4 = 6 of them), then the token's last 4, giving 16 characters. The old
                        ' number must be at least the prefix length plus 4 long, and the token at
                        ' least 4 long, or Substring throws.
                        If newcardnumber.Length > 0 Then
                            newcardnumber = newcardnumber & oldtoken.Substring(newcardnumber.Length, oldtoken.Length - newcardnumber.Length - 4) & newtoken.Substring(newtoken.Length - 4, 4)
                            .SetPropertyValue(.Schema("NewCCAcctNumber"), newcardnumber)
                        End If

                        Dim iExpDate As Integer
                        ' The expiration date is read as MMYY. The century is the first two digits
                        ' of the server year, and the month must be 01 to 12 or the DateTime
                        ' constructor throws.
                        If (newExpirationDate.Length = 4 AndAlso Integer.TryParse(newExpirationDate, iExpDate)) Then
                            Dim newExpirationDateCompleteDate As New DateTime(CInt(ServerDateTime.Year.ToString.Substring(0, 2) & newExpirationDate.Substring(2, 2)), CInt(newExpirationDate.Substring(0, 2)), 1)
                            ' Adding a month to the first of the month and stepping back one day
                            ' gives the last day of the expiration month. For "0227", the first of
                            ' February becomes the first of March and then the 28th of February,
                            ' or the 29th in a leap year.
                            newExpirationDateCompleteDate = newExpirationDateCompleteDate.AddMonths(1)
                            newExpirationDateCompleteDate = newExpirationDateCompleteDate.AddDays(-1)
                            .SetPropertyValue(.Schema("NewCCExpirationDate"), newExpirationDateCompleteDate)
                        End If

                        ' Only new-profile requests look up an existing profile, and the lookup
                        ' uses newcardnumber as the card reference. When no new card number came
                        ' back, that is still the raw NEW_CARD_NUMBER value. A result of 0 means
                        ' no match and leaves CustomerCreditCardProfileId untouched.
                        If ReqTypeCode = "NEW-CUSTOMER-PROFILE" Then
                            Dim customerProfileId As Long = GetCustomerCreditcardProfileIdIfExists(CStr(.GetPropertyValue("OrganizationId")), CStr(.GetPropertyValue("OrganizationUnitId")), CStr(.GetPropertyValue("MasterCustomerId")), CInt(.GetPropertyValue("SubCustomerId")), CStr(.GetPropertyValue("PaymentHandler")), CStr(.GetPropertyValue("MerchantId")), newcardnumber)
                            If customerProfileId > 0 Then
                                .SetPropertyValue(.Schema("CustomerCreditCardProfileId"), customerProfileId)
                            End If
                        End If
                    End If
                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Returns the CustomerCreditCardProfileId of the first stored profile that matches every
    ''' filter, or 0 when nothing matches.
    ''' </summary>
    Private Function GetCustomerCreditcardProfileIdIfExists(ByVal OrgId As String,
                                                            ByVal OrgUnitId As String,
                                                            ByVal MasterCustomerId As String,
                                                            ByVal SubCustomerId As Integer,
                                                            ByVal PaymentHandler As String,
                                                            ByVal MerchantId As String,
                                                            ByVal CCReference As String) As Long
        Dim coll As IBusinessObjectCollection

        coll = GetCollection(OrgId, OrgUnitId, Enumerations.NamespaceEnum.CustomerInfo, "CustomerCreditCardProfiles")

        coll.Filter.Add("MasterCustomerId", MasterCustomerId)
        coll.Filter.Add("SubCustomerId", CStr(SubCustomerId))
        coll.Filter.Add("PaymentHandler", PaymentHandler)
        ' The merchant filter uses the configured "MERCHANT ID" parameter detail for this handler
        ' and merchant, not the MerchantId argument as passed.
        coll.Filter.Add("MerchantId", InterfaceParameters.GetParamDetailValue(PaymentHandler, MerchantId, "MERCHANT ID"))
        coll.Filter.Add("CCReference", CCReference)

        coll.Fill()
        ' When several profiles match, the first one in the filled collection wins.
        If coll.Count > 0 Then
            Return CLng(coll(0).GetPropertyValue("CustomerCreditCardProfileId"))
        End If
        Return 0
    End Function
    ''' <summary>
    ''' ReqStatusCode is set to COMPLETE whether or not a response arrived. Approval is then decided
    ''' from the response, or the status text is recorded when there is none.
    ''' </summary>
    Private Sub UpdateEcheckRequestAnswer(ByVal response As Response, ByRef eCheckReqAnswer As IBusinessObject, ByVal status As String)

        With eCheckReqAnswer
            .SetPropertyValue(.Schema("ReqStatusCode"), "COMPLETE")
            If (response IsNot Nothing) Then
                Dim parameters As Hashtable = InterfaceParameters.GetParamValues(CStr(.GetPropertyValue("PaymentHandler")))
                Dim serverType As String = CStr(parameters("PAYMENT HANDLER SERVER"))

                Dim message As String = CStr(.GetPropertyValue("LogMessage")) & " Received response from " & CStr(.GetPropertyValue("PaymentHandler"))

                ' A missing "PAYMENT HANDLER SERVER" parameter is treated the same as TEST, so the
                ' log says the test server replied.
                If serverType Is Nothing OrElse String.Compare(serverType, "TEST", True) = 0 Then
                    message += " TEST Server. Transaction Response Code : "
                Else
                    message += ". Transaction Response Code : "
                End If
                If response.ResponseCode IsNot Nothing Then message += response.ResponseCode
                ' The log message is the existing log text, the handler name, the server note, the
                ' response code when present, and the response's AuthorizationLog.
                .SetPropertyValue(.Schema("LogMessage"), message & response.AuthorizationLog)
                ' Approval needs TransactionStatus to equal SUCCESS, ignoring case. Any other
                ' status, including Nothing, records the response code as ErrorCode instead of
                ' setting ApprovedFlag.
                If response.TransactionStatus IsNot Nothing AndAlso String.Compare(response.TransactionStatus, "SUCCESS", True) = 0 Then
                    .SetPropertyValue(.Schema("ApprovedFlag"), "Y")
                Else
                    If response.ResponseCode IsNot Nothing Then .SetPropertyValue(.Schema("ErrorCode"), response.ResponseCode)
                    ' RejectReason is filled from ResponseMessage only when a TransactionReference
                    ' is present.
                    If response.TransactionReference IsNot Nothing Then .SetPropertyValue(.Schema("RejectReason"), response.ResponseMessage)
                End If
                If response.TransactionReference IsNot Nothing Then .SetPropertyValue(.Schema("AuthReference"), response.TransactionReference)
                If response.AuthorizationCode IsNot Nothing Then .SetPropertyValue(.Schema("ResponseCode"), response.AuthorizationCode)
                If response.ResponseMessage IsNot Nothing Then .SetPropertyValue(.Schema("ResponseMessage"), response.ResponseMessage)
                ' Date.MinValue means the handler gave no authorization time, so AnswerTimestamp
                ' is left as it was.
                If response.AuthorizationTime > Date.MinValue Then .SetPropertyValue(.Schema("AnswerTimestamp"), response.AuthorizationTime)
            Else
                ' Without a response, the caller's status text becomes the reject reason and the
                ' server time becomes the answer timestamp.
                .SetPropertyValue(.Schema("RejectReason"), status)
                .SetPropertyValue(.Schema("AnswerTimestamp"), App.ServerDateTime)
            End If
        End With
    End Sub

    ''' <summary>
    ''' An empty CustomerProfile produces a card-based Authorization. Otherwise a
    ''' ReferenceTransaction carries the profile id. Because the variable is typed Object,
    ''' properties such as CardType and ProfileID are bound at run time against whichever type was
    ''' created.
    ''' </summary>
    Private Function ProcessPreSale(ByVal CreditCardReqAnswer As IBusinessObject, ByVal FARReceipt As IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByVal CustomerProfile As String, ByVal CreditCardType As String, ByRef Message As String) As Response
        Dim authorization As Object
        Dim response As Response = Nothing

        If String.IsNullOrEmpty(CustomerProfile) Then

            authorization = New Authorization

            If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" Then
                authorization.CardType = CreditCardType

                ' The phone, URL and city descriptors are added only when the main billing
                ' description is present. Without it, none of the descriptor entries are sent.
                If Not String.IsNullOrEmpty(CStr(CreditCardReqAnswer.GetPropertyValue("CCBillingDescription"))) Then

                    CType(authorization, Authorization).AddToExtendData("BILLING_DESCRIPTION", CStr(CreditCardReqAnswer.GetPropertyValue("CCBillingDescription")))

                    If Not String.IsNullOrEmpty(CStr(CreditCardReqAnswer.GetPropertyValue("CCPhoneBillingDescription"))) Then
                        CType(authorization, Authorization).AddToExtendData("BILLING_DESCRIPTION_PHONE", CStr(CreditCardReqAnswer.GetPropertyValue("CCPhoneBillingDescription")))
                    End If

                    If Not String.IsNullOrEmpty(CStr(CreditCardReqAnswer.GetPropertyValue("CCURLBillingDescription"))) Then
                        CType(authorization, Authorization).AddToExtendData("BILLING_DESCRIPTION_URL", CStr(CreditCardReqAnswer.GetPropertyValue("CCURLBillingDescription")))
                    End If

                    If Not String.IsNullOrEmpty(CStr(CreditCardReqAnswer.GetPropertyValue("CCCityBillingDescription"))) Then
                        CType(authorization, Authorization).AddToExtendData("BILLING_DESCRIPTION_CITY", CStr(CreditCardReqAnswer.GetPropertyValue("CCCityBillingDescription")))
                    End If

                End If
            End If

            'paypal related
            If Not String.IsNullOrEmpty(CStr(CreditCardReqAnswer.GetPropertyValue("PaypalTransactionId"))) Then
                authorization.IsPaypalSelected = True
                authorization.PaypalToken = CreditCardReqAnswer.GetPropertyValue("PaypalToken")
                authorization.PaypalPayorId = CreditCardReqAnswer.GetPropertyValue("PaypalPayorId")
                authorization.PaypalTransactionId = CreditCardReqAnswer.GetPropertyValue("PaypalTransactionId")
            End If

        Else
            authorization = New ReferenceTransaction
            authorization.ProfileID = CustomerProfile
        End If

        ' Shared card fields are set after the path-specific ones, using the decrypted card
        ' reference and CVV stored on the receipt.
        SetCreditCardRequestProperties(authorization, CreditCardReqAnswer, Application, CStr(FARReceipt.GetPropertyValue("CCReferenceDecrypted")), CStr(FARReceipt.GetPropertyValue("Cvv2Number")))

        If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" Then
            SetLevel2InfoToRequest(authorization, CreateNewLevel2Info(FARReceipt, CreditCardReqAnswer, False))
        End If

        ' POS data is attached for both VANTIV and JETPAY, while level 2 information above is
        ' VANTIV only.
        If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" OrElse CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "JETPAY" Then
            SetPOSInfo(authorization, FARReceipt)
        End If

        SetCustomBillingDescriptionToRequest(authorization, CreditCardReqAnswer)

        If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "JETPAY" Then
            ' JETPAY tokenizes the sale for PRE-AUTH requests, or when the merchant's TOKENIZESALE
            ' parameter is "Y". In all other JETPAY cases it is set to False.
            authorization.TokenizeSale = CreditCardReqAnswer.GetPropertyValue("ReqTypeCode") = "PRE-AUTH" OrElse InterfaceParameters.GetParamDetailValue("JETPAY", CStr(CreditCardReqAnswer.GetPropertyValue("MerchantId")), "TOKENIZESALE") = "Y"
        End If

        ' The handler's message goes to the ByRef Message. The response is returned as Process
        ' leaves it and stays Nothing unless Process assigns it.
        Message = authorization.Process(response)
        Return response
    End Function
    ''' <summary>
    ''' Nothing is added unless POSTrackData is non-empty. Each other POS field is then added on its
    ''' own when it has a value. The request is late-bound, so any request type exposing
    ''' AddToExtendData can be passed.
    ''' </summary>
    Private Sub SetPOSInfo(ByVal authorization As Object, ByVal BO As IBusinessObject)
        Dim tempString As String = CStr(BO.GetPropertyValue("POSTrackData"))
        If Not String.IsNullOrEmpty(tempString) Then
            authorization.AddToExtendData("POS_TRACK_DATA", tempString)
            tempString = CStr(BO.GetPropertyValue("POSCapability"))
            If Not String.IsNullOrEmpty(tempString) Then
                authorization.AddToExtendData("POS_CAPABILITY", tempString)
            End If
            tempString = CStr(BO.GetPropertyValue("POSEntryMode"))
            If Not String.IsNullOrEmpty(tempString) Then
                authorization.AddToExtendData("POS_ENTRY_MODE", tempString)
            End If
            tempString = CStr(BO.GetPropertyValue("POSCardholderID"))
            If Not String.IsNullOrEmpty(tempString) Then
                authorization.AddToExtendData("POS_CARDHOLDER_ID", tempString)
            End If
            tempString = CStr(BO.GetPropertyValue("POSTerminalID"))
            If Not String.IsNullOrEmpty(tempString) Then
                authorization.AddToExtendData("POS_TERMINAL_ID", tempString)
            End If
            tempString = CStr(BO.GetPropertyValue("POSIsKiosk"))
            If Not String.IsNullOrEmpty(tempString) Then
                authorization.AddToExtendData("POS_IS_KIOSK", tempString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sends a manual authorization in which both the authorization reference and the verbal code
    ''' come from the receipt's CCManualAuthorizationCode.
    ''' </summary>
    Private Function ProcessManualAuth(ByVal CreditCardReqAnswer As IBusinessObject, ByVal FARReceipt As IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef Message As String, ByVal authCode As String) As Response
        Dim authorization As ManualAuthorization
        Dim response As Response = Nothing

        authorization = New ManualAuthorization

        SetCreditCardRequestProperties(authorization, CreditCardReqAnswer, Application, CStr(FARReceipt.GetPropertyValue("CCReferenceDecrypted")), CStr(FARReceipt.GetPropertyValue("Cvv2Number")))
        authorization.AuthReference = CStr(FARReceipt.GetPropertyValue("CCManualAuthorizationCode"))
        authorization.VerbalAuthorizationCode = CStr(FARReceipt.GetPropertyValue("CCManualAuthorizationCode"))
        Message = authorization.Process(response)
        Return response
    End Function
    ''' <summary>
    ''' Creates a customer profile from the receipt's card data with the given card type. The
    ''' original transaction reference is cleared, so the profile is not tied to an earlier
    ''' transaction.
    ''' </summary>
    Private Function CreateCustomerProfileFromReceipt(ByVal CreditCardReqAnswer As IBusinessObject, ByVal FARReceipt As IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByVal CreditCardType As String, ByRef AuhtReference As String, ByRef Message As String) As Response
        Dim authorization As CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface.CustomerProfile
        Dim response As Response = Nothing

        authorization = New CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface.CustomerProfile

        SetCreditCardRequestProperties(authorization, CreditCardReqAnswer, Application, CStr(FARReceipt.GetPropertyValue("CCReferenceDecrypted")), CStr(FARReceipt.GetPropertyValue("Cvv2Number")))
        authorization.CardType = CreditCardType
        authorization.OriginalTransactionReference = String.Empty

        Message = authorization.Process(response)
        Return response
    End Function
    ''' <summary>
    ''' Verifies the account using the receipt's card data, passing the caller's AuhtReference as
    ''' the original transaction reference. POS data is added only for VANTIV and JETPAY.
    ''' </summary>
    Private Function AccountVerificationFromReceipt(ByVal CreditCardReqAnswer As IBusinessObject, ByVal FARReceipt As IBusinessObject, ByVal PaymentHandler As String, ByVal MerchantId As String, ByVal Application As String, ByRef AuhtReference As String, ByRef Message As String) As Response
        Dim authorization As AccountVerification
        Dim response As Response = Nothing

        authorization = New AccountVerification

        SetCreditCardRequestProperties(authorization, CreditCardReqAnswer, Application, CStr(FARReceipt.GetPropertyValue("CCReferenceDecrypted")), CStr(FARReceipt.GetPropertyValue("Cvv2Number")))
        authorization.OriginalTransactionReference = AuhtReference
        Message = String.Empty

        If CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" OrElse CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "JETPAY" Then
            SetPOSInfo(authorization, FARReceipt)
        End If

        Message = authorization.Process(response)
        Return response
    End Function
    ''' <summary>
    ''' A refund takes its card number from the caller rather than from a receipt and sends an empty
    ''' CVV. The voucher is optional and supplies POS data only when given and the handler is VANTIV
    ''' or JETPAY.
    ''' </summary>
    Private Function ProcessCredit(ByVal CreditCardReqAnswer As IBusinessObject, ByVal Voucher As IBusinessObject, ByVal CreditCardNumber As String, ByVal Application As String, ByVal CreditCardType As String, ByRef Message As String) As Response
        Dim refund As Object
        Dim response As Response = Nothing

        refund = New Refund


        SetCreditCardRequestProperties(refund, CreditCardReqAnswer, Application, CreditCardNumber, String.Empty)

        CType(refund, Refund).CardType = CreditCardType
        SetCustomBillingDescriptionToRequest(refund, CreditCardReqAnswer)

        If Voucher IsNot Nothing AndAlso (CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "VANTIV" OrElse CreditCardReqAnswer.GetPropertyValue("PaymentHandler") = "JETPAY") Then
            SetPOSInfo(refund, Voucher)
        End If

        Message = String.Empty

        Message = refund.Process(response)
        Return response
    End Function

#End Region

End Class
End Namespace
