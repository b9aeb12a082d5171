Imports Xunit
Imports CALNENIX.Common
Imports CALNENIX.Messaging.Delivery
Imports CALNENIX.Server.UniversalPaymentHandler
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace Payments
  ''' <summary>
  ''' Payments as the program sends them: 005's SetupStrategy registers the processors, and each
  ''' request goes through the process's delivery strategy to the gateway handler it names.
  ''' </summary>
  Public Class PaymentTests
    Private Const GoodCard As String = "4111111111111111"
    Private Const BadCard As String = "4111111111111112"

    Public Sub New()
      Call New SetupStrategy().SetUp()
    End Sub

    Private Shared Function Send(request As PaymentRequest) As Response
      Return CType(GlobalMessageDeliveryStrategyContainer.MessageProcessor.ProcessSync(request), Response)
    End Function

    ''' <summary>
    ''' A request with the handler and merchant settings (APP014) of all three gateways, the
    ''' cardholder, 25.00 USD and, when a number is given, that card (encrypted, as stored).
    ''' </summary>
    Private Shared Function Request(Of T As {PaymentRequest, New})(handler As String, Optional card As String = Nothing) As T
      Dim r As New T With {.PaymentHandler = handler, .MerchantLogon = "calnenix", .TransactionAmount = 25D, .TransactionCurrency = "USD",
        .CustomerFirstName = "Ada", .CustomerLastName = "Lovelace", .CustomerStreetLine1 = "1 Main St", .CustomerCity = "Boston",
        .CustomerState = "MA", .CustomerPostalCode = "02110", .CustomerCountry = "USA", .CalnenixReferenceCode = "R1", .CalnenixOrderNoReference = "1001"}
      r.htPaymentHandler = New Hashtable From {{"HOST URL", "https://gateway.test"}, {"HOST PORT", "443"}, {"TRANSACTION TIMEOUT", "60"}}
      r.htMerchant = New Hashtable From {{"MERCHANT ID", "calnenix"}, {"XML USER NAME", "calnenix"}, {"XML PASSWORD", Encryption.Encrypt("secret")},
        {"VENDOR", "calnenix"}, {"PARTNER", "PayPal"}, {"MERCHANT PASSWORD", Encryption.Encrypt("secret")}, {"CURRENCY", "USD"}}
      If card IsNot Nothing Then
        r.CreditCardNumber = Encryption.Encrypt(card)
        r.CreditCardCVV = Encryption.Encrypt("123")
        r.CreditCardExpMonth = "12"
        r.CreditCardExpYear = CStr(Today.Year + 2)
      End If
      Return r
    End Function

    <Theory>
    <InlineData("VANTIV")>
    <InlineData("CYBERSOURCE")>
    <InlineData("VERISIGN")>
    Public Sub AuthorizationApprovesAGoodCardAndDeclinesABadOne(handler As String)
      Dim approved As Response = Send(Request(Of AuthorizationRequest)(handler, GoodCard))
      Assert.True(approved.TransactionStatus = "SUCCESS", approved.AuthorizationLog)
      Assert.False(String.IsNullOrEmpty(approved.AuthorizationCode))
      Assert.False(String.IsNullOrEmpty(approved.TransactionReference))

      Dim declined As Response = Send(Request(Of AuthorizationRequest)(handler, BadCard))
      Assert.Equal("FAILED", declined.TransactionStatus)
      ' ResponseMessage is the reject reason the job records; CyberSource's handler gives it in the log only.
      If handler <> "CYBERSOURCE" Then Assert.False(String.IsNullOrEmpty(declined.ResponseMessage), declined.AuthorizationLog)
    End Sub

    ''' <summary>
    ''' The payment server refuses what the request type needs but lacks, without reaching the
    ''' gateway: card and amount for an authorization, the authorization reference for a settlement.
    ''' </summary>
    <Fact>
    Public Sub MissingRequiredFieldsAreListedAndNothingIsSent()
      Dim auth As AuthorizationRequest = Request(Of AuthorizationRequest)("VERISIGN")
      auth.TransactionAmount = 0
      Dim refused As Response = Send(auth)
      Assert.Equal("FAILED", refused.TransactionStatus)
      Assert.Contains("Missing credit card number", refused.AuthorizationLog)
      Assert.Contains("Missing credit card expiration year", refused.AuthorizationLog)
      Assert.Contains("Missing transaction amount", refused.AuthorizationLog)
      Assert.Null(refused.TransactionReference)

      refused = Send(Request(Of SettlementRequest)("CYBERSOURCE"))
      Assert.Equal("FAILED", refused.TransactionStatus)
      Assert.Contains("Missing authorization reference code to conduct the settlement", refused.AuthorizationLog)
    End Sub

    ''' <summary>
    ''' Each refund the program makes (007's Refund) sends only what it was given: a second refund
    ''' that names neither a capture reference nor a card is refused, not sent with the card of the
    ''' refund made before it.
    ''' </summary>
    <Fact>
    Public Sub ARefundWithoutItsOwnCardOrCaptureReferenceIsRefused()
      Dim first As New ThirdPartyInterfaces.PaymentHandlerInterface.Refund()
      first.CreditCardNumber = Encryption.Encrypt(GoodCard)
      Dim second As New ThirdPartyInterfaces.PaymentHandlerInterface.Refund()
      second.PaymentHandler = "VERISIGN"
      second.MerchantID = "calnenix"
      second.CreditCardTransactionAmount = 25D
      Dim response As Response = Nothing
      Assert.StartsWith("Settlement / Capture reference number", second.Process(response))
      Assert.Null(response)
    End Sub

    ''' <summary>
    ''' A handler name other than the built-in ones is loaded by convention from
    ''' CALNENIX.Server.PaymentHandler.&lt;name&gt;.dll; a name with no such assembly is an error.
    ''' </summary>
    <Fact>
    Public Sub OtherHandlerNamesAreLoadedByAssemblyName()
      Dim approved As Response = Send(Request(Of AuthorizationRequest)("Vantiv", GoodCard))
      Assert.True(approved.TransactionStatus = "SUCCESS", approved.AuthorizationLog)

      Dim unknown As Response = Send(Request(Of AuthorizationRequest)("NOSUCHGATEWAY", GoodCard))
      Assert.Equal("ERROR", unknown.TransactionStatus)
      Assert.StartsWith("Error: Check the assembly name", unknown.ResponseMessage)
    End Sub

    ''' <summary>
    ''' An approved authorization is settled, the settlement credited and another authorization
    ''' voided, each by the reference the earlier response gave. (Vantiv's handler settles
    ''' nothing online and reports no status for a void.)
    ''' </summary>
    <Theory>
    <InlineData("CYBERSOURCE")>
    <InlineData("VERISIGN")>
    Public Sub SettlementCreditAndVoidFollowAnApprovedAuthorization(handler As String)
      Dim auth As Response = Send(Request(Of AuthorizationRequest)(handler, GoodCard))
      Dim settle As SettlementRequest = Request(Of SettlementRequest)(handler)
      settle.AuthReference = auth.TransactionReference
      settle.OriginalRequestToken = auth.RequestToken
      Dim settled As Response = Send(settle)
      Assert.True(settled.TransactionStatus = "SUCCESS", settled.AuthorizationLog)

      Dim credit As CreditRequest = Request(Of CreditRequest)(handler)
      credit.CaptureReference = settled.TransactionReference
      credit.OriginalRequestToken = settled.RequestToken
      Dim credited As Response = Send(credit)
      Assert.True(credited.TransactionStatus = "SUCCESS", credited.AuthorizationLog)

      auth = Send(Request(Of AuthorizationRequest)(handler, GoodCard))
      Dim void As VoidAuthorizationRequest = Request(Of VoidAuthorizationRequest)(handler)
      void.AuthReference = auth.TransactionReference
      void.OriginalRequestToken = auth.RequestToken
      Dim voided As Response = Send(void)
      Assert.True(voided.TransactionStatus = "SUCCESS", voided.AuthorizationLog)
    End Sub

    ''' <summary>A capture that carries the card sends it: the authorized card settles, a bad card is declined (VeriSign only).</summary>
    <Fact>
    Public Sub CardCaptureSendsTheCard()
      Dim auth As Response = Send(Request(Of AuthorizationRequest)("VERISIGN", GoodCard))
      For Each card As String In {GoodCard, BadCard}
        Dim settle As SettlementRequest = Request(Of SettlementRequest)("VERISIGN", card)
        settle.AuthReference = auth.TransactionReference
        Dim settled As Response = Send(settle)
        Assert.True(settled.TransactionStatus = If(card = GoodCard, "SUCCESS", "FAILED"), settled.AuthorizationLog)
      Next
    End Sub

    ''' <summary>
    ''' A sale authorized by phone: the verbal code and the authorization it follows. (Vantiv's
    ''' handler does nothing for a manual authorization.)
    ''' </summary>
    <Theory>
    <InlineData("CYBERSOURCE")>
    <InlineData("VERISIGN")>
    Public Sub ManualAuthorizationChargesByTheVerbalCode(handler As String)
      ' CyberSource's handler charges the authorization named, VeriSign's the card.
      For Each card As String In {GoodCard, BadCard}
        Dim manual As ManualAuthorizationRequest = Request(Of ManualAuthorizationRequest)(handler, card)
        manual.AuthReference = If(card = GoodCard, Send(Request(Of AuthorizationRequest)(handler, card)).TransactionReference, "1")
        manual.VerbalAuthorizationCode = "V12345"
        Dim charged As Response = Send(manual)
        Assert.True(charged.TransactionStatus = If(card = GoodCard, "SUCCESS", "FAILED"), charged.AuthorizationLog)
      Next
    End Sub

    ''' <summary>A monthly billing profile is added for a good card only (VeriSign's handler alone bills).</summary>
    <Fact>
    Public Sub RecurringBillingAddsAProfileForAGoodCard()
      For Each card As String In {GoodCard, BadCard}
        Dim recurring As RecurringBillingRequest = Request(Of RecurringBillingRequest)("VERISIGN", card)
        recurring.Action = "A"
        recurring.ProfileName = "Dues"
        recurring.InstallmentBeginDate = Today.AddMonths(1)
        recurring.PayPeriod = "MONT"
        recurring.Term = 12
        Dim added As Response = Send(recurring)
        Assert.True(added.TransactionStatus = If(card = GoodCard, "SUCCESS", "FAILED"), added.AuthorizationLog)
        Assert.False(String.IsNullOrEmpty(added.TransactionReference))
      Next
    End Sub

    ''' <summary>
    ''' A customer profile is made for a good card and refused for a bad one; a reference
    ''' transaction charges the profile by the reference the profile request returned, and is
    ''' declined for a profile the gateway doesn't know.
    ''' </summary>
    <Theory>
    <InlineData("VANTIV")>
    <InlineData("CYBERSOURCE")>
    <InlineData("VERISIGN")>
    Public Sub CustomerProfileIsChargedByReferenceTransaction(handler As String)
      Dim made As Response = Nothing
      For Each card As String In {BadCard, GoodCard}
        Dim profile As CustomerProfileRequest = Request(Of CustomerProfileRequest)(handler, card)
        profile.CardType = "VI"
        made = Send(profile)
        Assert.True(made.TransactionStatus = If(card = GoodCard, "SUCCESS", "FAILED"), made.AuthorizationLog)
      Next

      For Each profileId As String In {made.TransactionReference, "1"}
        Dim charge As ReferenceTransactionRequest = Request(Of ReferenceTransactionRequest)(handler)
        charge.ProfileID = profileId
        charge.CreditCardExpMonth = "12"
        charge.CreditCardExpYear = CStr(Today.Year + 2)
        Dim charged As Response = Send(charge)
        Assert.True(charged.TransactionStatus = If(profileId = "1", "FAILED", "SUCCESS"), charged.AuthorizationLog)
      Next
    End Sub

    ''' <summary>Vantiv's handler is built when its handler settings also give a merchant setting, here the report group.</summary>
    <Fact>
    Public Sub VantivTakesAMerchantSettingFromTheHandlerTable()
      Dim auth As AuthorizationRequest = Request(Of AuthorizationRequest)("VANTIV", GoodCard)
      auth.htPaymentHandler("REPORT GROUP") = "Dues"
      Dim approved As Response = Send(auth)
      Assert.True(approved.TransactionStatus = "SUCCESS", approved.AuthorizationLog)
    End Sub

    ''' <summary>
    ''' Vantiv's profile check reverses its one-unit authorization also when the CVV rule fails the
    ''' approval: the reversal's reference replaces the authorization's (the log's PN Reference).
    ''' </summary>
    <Fact>
    Public Sub VantivProfileCheckFailedByTheCvvRuleIsReversed()
      Dim profile As CustomerProfileRequest = Request(Of CustomerProfileRequest)("VANTIV", GoodCard)
      profile.htPaymentHandler("REJECTED_CVV_RESULT_CODES") = "NULL"
      profile.htMerchant("IGNORE_CVV") = "N"
      Dim made As Response = Send(profile)
      Assert.Equal("FAILED", made.TransactionStatus)
      Assert.False(String.IsNullOrEmpty(made.TransactionReference), made.AuthorizationLog)
      Assert.DoesNotContain("PN Reference : " & made.TransactionReference & Environment.NewLine, made.AuthorizationLog)
    End Sub

    ''' <summary>An inquiry names an earlier authorization and reports it; one of an unknown reference fails as not found (VeriSign only).</summary>
    <Fact>
    Public Sub InquiryReportsAnEarlierAuthorization()
      Dim auth As Response = Send(Request(Of AuthorizationRequest)("VERISIGN", GoodCard))
      Dim inquiry As InquireRequest = Request(Of InquireRequest)("VERISIGN")
      inquiry.OriginalTransactionReference = auth.TransactionReference
      Dim found As Response = Send(inquiry)
      Assert.True(found.TransactionStatus = "SUCCESS", found.AuthorizationLog)
      Assert.Equal(auth.TransactionReference, found.TransactionReference)
      Assert.Equal(auth.AuthorizationCode, found.AuthorizationCode)

      inquiry = Request(Of InquireRequest)("VERISIGN")
      inquiry.OriginalTransactionReference = "1"
      Dim unknown As Response = Send(inquiry)
      Assert.Equal("FAILED", unknown.TransactionStatus)
      Assert.Contains("is unknown", unknown.ResponseMessage)
    End Sub

    ''' <summary>An eCheck debits an account with a valid routing number and is declined for an invalid one.</summary>
    <Theory>
    <InlineData("VANTIV")>
    <InlineData("VERISIGN")>
    Public Sub ECheckDebitsAValidAccount(handler As String)
      For Each routing As String In {"011000015", "011000016"}
        Dim check As eCheckAuthorizationRequest = Request(Of eCheckAuthorizationRequest)(handler)
        check.RoutingNumber = routing
        check.AccountNumber = "123456789"
        check.CheckType = "P"
        check.CheckNumber = "1001"
        check.DriverLicenseNumber = "D1234567"
        check.DriverLicenseStateCode = "MA"
        check.CustomerPhone = "617-555-0100"
        Dim debited As Response = Send(check)
        If routing = "011000015" Then
          Assert.True(debited.TransactionStatus = "SUCCESS", debited.AuthorizationLog)
        Else
          Assert.NotEqual("SUCCESS", debited.TransactionStatus)
          Assert.False(String.IsNullOrEmpty(debited.ResponseMessage), debited.AuthorizationLog)
        End If
      Next
    End Sub

    ''' <summary>A card is verified without a charge: a good card passes, a bad one is declined.</summary>
    <Theory>
    <InlineData("VANTIV")>
    <InlineData("CYBERSOURCE")>
    <InlineData("VERISIGN")>
    Public Sub AccountVerificationPassesAGoodCard(handler As String)
      For Each card As String In {GoodCard, BadCard}
        Dim verify As AccountVerificationRequest = Request(Of AccountVerificationRequest)(handler, card)
        verify.TransactionAmount = 0
        Dim verified As Response = Send(verify)
        Assert.True(verified.TransactionStatus = If(card = GoodCard, "SUCCESS", "FAILED"), verified.AuthorizationLog)
      Next
    End Sub
  End Class
End Namespace
