' Stand-in for payment handlers that the payment server names but that are not supplied (JetPay,
' PayPal Express Checkout): they take every input a handler takes and answer every transaction
' with an error saying the gateway is not available. They never approve.
Namespace CALNENIX.Stubs
  ''' <summary>
  ''' A payment handler whose gateway is not available. It has the members of
  ''' IUniversalPaymentHandler, which the payment server sets and reads late-bound.
  ''' </summary>
  Public MustInherit Class UnavailableGatewayHandler
    Private ReadOnly _gatewayName As String

    Protected Sub New(gatewayName As String)
      _gatewayName = gatewayName
    End Sub

    Public Property CustomerFirstName As String
    Public Property CustomerLastName As String
    Public Property CustomerStreetLine1 As String
    Public Property CustomerStreetLine2 As String
    Public Property CustomerCity As String
    Public Property CustomerState As String
    Public Property CustomerPostalCode As String
    Public Property CustomerCountry As String
    Public Property CustomerEMail As String
    Public Property CustomerPhone As String
    Public Property CustomerIPAddress As String
    Public Property ServerIPAddress As String
    Public Property CreditCardNumber As String
    Public Property CreditCardExpMonth As String
    Public Property CreditCardExpYear As String
    Public Property CreditCardCVV As String
    Public Property CardType As String
    Public Property TransactionCurrency As String
    Public Property TransactionAmount As Decimal
    Public Property TokenizeSale As Boolean
    Public Property RoutingNumber As String
    Public Property AccountNumber As String
    Public Property AccountType As String
    Public Property CheckNumber As String
    Public Property CheckType As String
    Public Property DriverLicenseNumber As String
    Public Property DriverLicenseStateCode As String
    Public Property SSN As String
    Public Property BirthDate As Date
    Public Property IsPaypalSelected As Boolean
    Public Property PaypalToken As String
    Public Property PaypalPayorId As String
    Public Property PaypalTransactionId As String
    Public Property MerchantLogon As String
    Public Property AuthReference As String
    Public Property VerbalAuthorizationCode As String
    Public Property CaptureReference As String
    Public Property CalnenixReferenceCode As String
    Public Property CalnenixCustomerIDReference As String
    Public Property CalnenixOrderNoReference As String
    Public Property CalnenixUser As String
    Public Property OriginalRequestToken As String
    Public Property OriginalTransactionReference As String
    Public Property ExtendedData As IDictionary(Of String, String)
    Public Property Action As String
    Public Property ProfileID As String
    Public Property ProfileName As String
    Public Property InstallmentBeginDate As Date
    Public Property PayPeriod As String
    Public Property Term As Integer
    Public Property OptinalTransaction As String
    Public Property OptinalTransactionAmount As Decimal
    Public Property ReferenceTransactionType As String
    Public Property AuthorizationCode As String
    Public Property TransactionReference As String
    Public Property ResponseCode As String
    Public Property ResponseMessage As String
    Public Property AVSResponseCode As String
    Public Property CVVResponseCode As String
    Public Property ZIPResponseCode As String
    Public Property AuthorizationTime As Date
    Public Property AuthorizationTimeTaken As String
    Public Property AuthorizationLog As String = String.Empty
    Public Property TransactionStatus As String = String.Empty
    Public Property ProcessorReconciliationID As String
    Public Property RequestToken As String
    Public Property ProcessorResponseCode As String
    Public Property ProcessorResponseMessage As String

    Public Function GetAdditionalResponses() As IDictionary(Of String, String)
      Return Nothing
    End Function

    Public Sub AuthorizeTransaction()
      Refuse()
    End Sub
    Public Sub SettleTransaction()
      Refuse()
    End Sub
    Public Sub CreditTransaction()
      Refuse()
    End Sub
    Public Sub ManualAuthorizeTransaction()
      Refuse()
    End Sub
    Public Sub RecurringBillingTransaction()
      Refuse()
    End Sub
    Public Sub VoidAuthorizedTransaction()
      Refuse()
    End Sub
    Public Sub CustomerProfileTransaction()
      Refuse()
    End Sub
    Public Sub ReferenceTransaction()
      Refuse()
    End Sub
    Public Sub InquiryTransaction()
      Refuse()
    End Sub
    Public Sub eCheckTransaction()
      Refuse()
    End Sub
    Public Sub AccountVerificationTransaction()
      Refuse()
    End Sub

    Private Sub Refuse()
      TransactionStatus = "ERROR"
      ResponseMessage = "The " & _gatewayName & " payment gateway is not available."
      AuthorizationLog = ResponseMessage
      AuthorizationTime = Now
    End Sub
  End Class
End Namespace
