' Maps a credit card request-answer business object onto an outgoing payment handler request, maps
' an eCheck answer onto an eCheckAuthorization, and writes a handler response back onto the credit
' card answer. The two Set methods only read from the answer through GetPropertyValue and copy
' values across, encrypting card data where it is present. UpdateCCPRequestAnswer runs after the
' handler call, as PerformSecondaryTransaction does, and only changes the answer in memory, so the
' caller must save the collection afterwards. Country codes, merchant logon and the authorization
' hold period come from helper members of the same partial class.
Imports System.Text.RegularExpressions
Imports CALNENIX.ThirdPartyInterfaces
Imports CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.Server.UniversalPaymentHandler.Messages
Imports CALNENIX.ThirdPartyInterfaces.EnumConversion
Imports CALNENIX.Common

Namespace API.Core
    Partial Public Class CCProcessingInterface
        Implements ICCProcessingInterface

        ''' <summary>
        ''' The request is typed as Object, so every property below is resolved by late binding at
        ''' run time, and a request type that lacks one of these members fails only when that line
        ''' runs.
        ''' </summary>
        Private Sub SetCreditCardRequestProperties(ByRef request As Object,
                                                   ByVal creditCardReqAnswer As IBusinessObject,
                                                   ByVal Application As String,
                                                   ByVal CreditCardNumber As String,
                                                   ByVal Cvv2Number As String)

            With creditCardReqAnswer
                'Encrypting credit card number and cvv2 number and setting it to the request
                If Not String.IsNullOrEmpty(CreditCardNumber) _
                  AndAlso Regex.Match(CreditCardNumber, "^[0-9]*$").Success Then
                    ' Only an all-digit number is encrypted with TripleDES; a value with spaces or
                    ' dashes such as "4111-1111" fails the pattern and is sent as an empty number
                    ' by the branch below.
                    request.CreditCardNumber = Encryption.Encrypt(CreditCardNumber, CALNENIX.Enumerations.Cryptography.EncyryptionAlgorithms.TripleDES)
                Else
                    ' With no usable card number, a CREDIT request sends the original
                    ' authorization reference as CaptureReference instead.
                    request.CreditCardNumber = String.Empty

                    'Setting the request.CaptureReference value in case of CREDIT requests
                    If .GetPropertyValue("ReqTypeCode") = "CREDIT" Then
                        request.CaptureReference = .GetPropertyValue("OriginalAuthReference")
                    End If
                End If
                ' CDate throws when CCExpirationDate can't be converted to a date, so the answer
                ' must hold a valid expiration date before this method is called.
                request.CreditCardExpMonth = ExpirationMonth(CDate(.GetPropertyValue("CCExpirationDate")))
                request.CreditCardExpYear = ExpirationYear(CDate(.GetPropertyValue("CCExpirationDate")))
                ' The CVV is encrypted whenever it is non-empty, without the digit check the card
                ' number gets.
                If Not String.IsNullOrEmpty(Cvv2Number) Then
                    request.CreditCardCVV = Encryption.Encrypt(Cvv2Number, CALNENIX.Enumerations.Cryptography.EncyryptionAlgorithms.TripleDES)
                Else
                    request.CreditCardCVV = String.Empty
                End If

                request.CreditCardTransactionCurrency = .GetPropertyValue("CurrencyCode")
                ' The amount sent is ActualAmount, not BaseAmount.
                request.CreditCardTransactionAmount = .GetPropertyValue("ActualAmount")
                request.CustomerFirstName = .GetPropertyValue("FirstName")
                request.CustomerLastName = .GetPropertyValue("LastName")
                request.CustomerStreetAddressLine1 = .GetPropertyValue("Address1")
                request.CustomerStreetAddressLine2 = String.Empty
                request.CustomerCity = .GetPropertyValue("City")
                request.CustomerState = .GetPropertyValue("State")
                request.CustomerPostalCode = .GetPropertyValue("PostalCode")

                'For VANTIV the order number reference depends on the request type
                If .GetPropertyValue("PaymentHandler") = "VANTIV" Then
                    ' Only VANTIV gets the two-letter code from ISO2CountryCode, so "USA" is sent
                    ' as "US"; every other handler gets CountryCode as stored.
                    request.CustomerCountry = Me.ISO2CountryCode(.GetPropertyValue("OrganizationId"), .GetPropertyValue("OrganizationUnitId"), .GetPropertyValue("CountryCode"))
                    ' For receipt number 1234, PRE-SALE sends "1234PS", PRE-AUTH sends "1234PA",
                    ' CREDIT sends the voucher number instead, and any other type sends "1234".
                    If .GetPropertyValue("ReqTypeCode") = "CREDIT" Then
                        request.CalnenixOrderNoReference = .GetPropertyValue("VoucherNumber")
                    ElseIf .GetPropertyValue("ReqTypeCode") = "PRE-SALE" Then
                        request.CalnenixOrderNoReference = .GetPropertyValue("ReceiptNumber") & "PS" 'For PRE-SALE, PS is appended to the receipt number so these entries can be found when searching for entries ending in PS.
                    ElseIf .GetPropertyValue("ReqTypeCode") = "PRE-AUTH" Then
                        request.CalnenixOrderNoReference = .GetPropertyValue("ReceiptNumber") & "PA"
                    Else
                        request.CalnenixOrderNoReference = .GetPropertyValue("ReceiptNumber")
                    End If

                Else
                    request.CustomerCountry = .GetPropertyValue("CountryCode")
                    request.CalnenixOrderNoReference = .GetPropertyValue("ReceiptNumber")
                End If

                request.CustomerEMail = .GetPropertyValue("EmailAddress")
                request.CustomerPhone = .GetPropertyValue("HomePhone")
                request.CustomerIPAddress = .GetPropertyValue("CustomerIpAddress")

                ' The answer row's own id is sent as the reference code, tying the handler
                ' transaction to this row.
                request.CalnenixReferenceCode = .GetPropertyValue("CreditCardReqAnswerId")
                request.CalnenixCustomerIDReference = .GetPropertyValue("MasterCustomerId")
                request.PaymentHandler = .GetPropertyValue("PaymentHandler")
                request.MerchantID = .GetPropertyValue("MerchantId")
                ' The logon is looked up by handler and merchant, the same two keys used for the
                ' hold period.
                request.MerchantLogon = Me.MerchantLogon(.GetPropertyValue("PaymentHandler"), .GetPropertyValue("MerchantId"))

            End With
        End Sub

        ''' <summary>
        ''' Unlike the credit card path, the country is always converted to its two-letter code and
        ''' the IP address comes from RequesterIpAddress.
        ''' </summary>
        Private Sub SetECheckRequestProperties(ByVal eCheckRequest As eCheckAuthorization,
                                               ByVal eCheckReqAns As BusinessObject,
                                               ByVal FederalTaxId As String)
            With eCheckReqAns
                eCheckRequest.PaymentHandler = .GetPropertyValue("PaymentHandler")
                eCheckRequest.MerchantID = .GetPropertyValue("MerchantId")
                eCheckRequest.MerchantLogon = Me.MerchantLogon(.GetPropertyValue("PaymentHandler"), .GetPropertyValue("MerchantId"))
                eCheckRequest.CalnenixOrderNoReference = .GetPropertyValue("ReceiptNumber")
                eCheckRequest.TransactionAmount = .GetPropertyValue("ActualAmount")
                ' The whole Name value goes into the last-name field; no first name is set.
                eCheckRequest.CustomerLastName = .GetPropertyValue("Name")
                eCheckRequest.CustomerPhone = .GetPropertyValue("PhoneNumber")
                eCheckRequest.CustomerEMail = .GetPropertyValue("EmailAddress")
                eCheckRequest.CustomerStreetAddressLine1 = .GetPropertyValue("Address1")
                eCheckRequest.CustomerStreetAddressLine2 = String.Empty
                eCheckRequest.CustomerCity = .GetPropertyValue("City")
                eCheckRequest.CustomerState = .GetPropertyValue("State")
                eCheckRequest.CustomerPostalCode = .GetPropertyValue("PostalCode")

                eCheckRequest.CustomerCountry = Me.ISO2CountryCode(.GetPropertyValue("OrganizationId"), .GetPropertyValue("OrganizationUnitId"), .GetPropertyValue("CountryCode"))
                eCheckRequest.CustomerIPAddress = .GetPropertyValue("RequesterIpAddress")
                eCheckRequest.CalnenixReferenceCode = .GetPropertyValue("EcheckReqAnswerId")
                eCheckRequest.CalnenixCustomerIDReference = .GetPropertyValue("MasterCustomerId")
                eCheckRequest.RoutingNumber = .GetPropertyValue("BankRoutingNumber")
                eCheckRequest.AccountNumber = .GetPropertyValue("BankAccountNumber")
                eCheckRequest.CheckNumber = .GetPropertyValue("CheckNumber")
                eCheckRequest.CheckType = .GetPropertyValue("CheckTypeCode")
                eCheckRequest.DriverLicenseNumber = .GetPropertyValue("DriversLicenseNumber")
                eCheckRequest.DriverLicenseStateCode = .GetPropertyValue("DriversLicenseStateCode")
                If Not String.IsNullOrEmpty(FederalTaxId) Then
                    ' Every character other than a digit or dot is removed, so "123-45-6789"
                    ' becomes "123456789"; an empty FederalTaxId leaves SSN unset.
                    eCheckRequest.SSN = String.Join(String.Empty, Regex.Split(FederalTaxId, "[^\d.]"))
                End If
                eCheckRequest.BirthDate = .GetPropertyValue("BirthDate")
            End With
        End Sub

        ''' <summary>
        ''' When response is Nothing, status becomes the reject reason; PerformSecondaryTransaction
        ''' passes its Message here.
        ''' </summary>
        Private Sub UpdateCCPRequestAnswer(ByVal response As Response,
                                           ByRef creditCardReqAnswer As IBusinessObject,
                                           ByVal status As String)

            With creditCardReqAnswer
                Dim RequestType As String = .GetPropertyValue("ReqTypeCode")
                Dim PaymentHandlerCode As String = .GetPropertyValue("PaymentHandler")

                ' The request is marked COMPLETE and time-stamped whether or not a response
                ' arrived or was approved.
                .SetPropertyValue(.Schema("ReqStatusCode"), "COMPLETE")
                .SetPropertyValue(.Schema("ReqStatusDate"), App.ServerDateTime)

                'Adding any additional responses to the Logmessage
                AddAdditionalResponse(response, creditCardReqAnswer, PaymentHandlerCode, RequestType)

                If Not response Is Nothing Then
                    ' LogMessage is read only after AddAdditionalResponse has run. For a secondary
                    ' request the text becomes, for example, "New Request Submitted. Received
                    ' response from VANTIV TEST Server. Transaction Response Message : ..." when
                    ' the server parameter is empty or "TEST".
                    Dim pHS As Hashtable = InterfaceParameters.GetParamValues(PaymentHandlerCode)
                    Dim PHSVal As String = CStr(pHS("PAYMENT HANDLER SERVER"))
                    Dim logMessage As String = .GetPropertyValue("LogMessage") & " Received response from " & PaymentHandlerCode
                    'If the PHS is Test then we need the TEST banner to indicate this
                    If String.IsNullOrEmpty(PHSVal) OrElse PHSVal = "TEST" Then
                        logMessage = logMessage & " TEST Server. Transaction Response Message : "
                    Else
                        logMessage = logMessage & ". Transaction Response Message : "
                    End If

                    ' ResponseMessage takes precedence; AuthorizationLog is used only when it is
                    ' empty, and when both are empty nothing follows the colon.
                    If Not String.IsNullOrEmpty(response.ResponseMessage) Then
                        logMessage = logMessage & response.ResponseMessage

                    ElseIf Not String.IsNullOrEmpty(response.AuthorizationLog) Then
                        logMessage = logMessage & response.AuthorizationLog
                    End If
                    .SetPropertyValue(.Schema("LogMessage"), logMessage)
                    .SetPropertyValue(.Schema("RequestToken"), response.RequestToken)
                    .SetPropertyValue(.Schema("ResponseCode"), response.ResponseCode)
                    .SetPropertyValue(.Schema("ResponseMessage"), response.ResponseMessage)
                    .SetPropertyValue(.Schema("ProcessorResponseCode"), response.ProcessorResponseCode)
                    If String.IsNullOrEmpty(response.ProcessorResponseMessage) AndAlso Not String.IsNullOrEmpty(response.ProcessorReconciliationID) Then
                        'This happens sometimes in TEST, so though we are not sure in the production
                        'we want to capture this information.
                        .SetPropertyValue(.Schema("ProcessorResponseMessage"), "Reconciliation Id: " & response.ProcessorReconciliationID)
                    Else
                        .SetPropertyValue(.Schema("ProcessorResponseMessage"), response.ProcessorResponseMessage)
                    End If

                    ' Only the exact status "SUCCESS" sets ApprovedFlag to "Y". Any other status
                    ' records the error code and reject reason and leaves ApprovedFlag unchanged
                    ' here.
                    If Not String.IsNullOrEmpty(response.TransactionStatus) AndAlso response.TransactionStatus = "SUCCESS" Then
                        .SetPropertyValue(.Schema("ApprovedFlag"), "Y")
                    Else
                        .SetPropertyValue(.Schema("ErrorCode"), response.ResponseCode)
                        .SetPropertyValue(.Schema("RejectReason"), response.ResponseMessage)
                    End If
                    .SetPropertyValue(.Schema("AuthReference"), response.TransactionReference)
                    .SetPropertyValue(.Schema("CCAuthorization"), response.AuthorizationCode)

                    ' An AuthorizationTime still at Date.MinValue means the handler gave none, so
                    ' the server time is stored instead.
                    If response.AuthorizationTime > Date.MinValue Then
                        .SetPropertyValue(.Schema("AnswerTimestamp"), response.AuthorizationTime)
                    Else
                        .SetPropertyValue(.Schema("AnswerTimestamp"), App.ServerDateTime)
                    End If

                    .SetPropertyValue(.Schema("AVSResult"), response.AVSResponseCode)
                    .SetPropertyValue(.Schema("CvvResult"), response.CVVResponseCode)
                    .SetPropertyValue(.Schema("ZipResult"), response.ZIPResponseCode)
                Else
                    ' With no response, only the reject reason and timestamp are written; approval
                    ' and response fields keep their previous values.
                    .SetPropertyValue(.Schema("RejectReason"), status)
                    .SetPropertyValue(.Schema("AnswerTimestamp"), App.ServerDateTime)
                End If

                'Updating credit card auth expiration date for pre-auths
                'Populating credit card profile id if the request was for a new profile
                If RequestType = "PRE-AUTH" Then
                    ' The hold expiry is server time plus AuthorizationHoldPeriod days; with no
                    ' CCP_AUTH_HOLD_PERIOD parameter that period is 8, so a pre-auth made now
                    ' expires in eight days.
                    .SetPropertyValue(.Schema("DeferredCCAuthExpDate"), App.ServerDateTime.AddDays(AuthorizationHoldPeriod(.GetPropertyValue("PaymentHandler"), .GetPropertyValue("MerchantId"))))
                    If App.ApplicationRuntimeParameters.AllowMultipleCreditCardProfiles Then
                        ' For PRE-AUTH a new profile id is drawn whenever multiple profiles are
                        ' allowed, whether or not the authorization was approved.
                        .SetPropertyValue(.Schema("CustomerCreditCardProfileId"), NextNumber("CUS_CREDIT_CARD_PROFILE", "CUS_CREDIT_CARD_PROFILE_ID"))
                    End If
                ElseIf RequestType = "NEW-CUSTOMER-PROFILE" AndAlso .GetPropertyValue("ApprovedFlag") AndAlso .GetPropertyValue("CustomerCreditCardProfileId") = 0 Then
                    ' A profile id is drawn only for an approved NEW-CUSTOMER-PROFILE answer that
                    ' has none yet, so a second update of the same answer does not take another
                    ' number.
                    .SetPropertyValue(.Schema("CustomerCreditCardProfileId"), NextNumber("CUS_CREDIT_CARD_PROFILE", "CUS_CREDIT_CARD_PROFILE_ID"))

                End If
            End With
        End Sub
    End Class
End Namespace
