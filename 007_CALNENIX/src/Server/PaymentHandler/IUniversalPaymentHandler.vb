' Declares the members of a payment gateway handler: customer, card or bank-account, merchant and
' reference inputs, eleven transaction methods, and result properties read after a method returns,
' with GetAdditionalResponses for named extras beyond the fixed results. The interface fixes no
' call order beyond what its summary describes; each implementing handler decides which inputs a
' given transaction method uses.
Namespace Server.PaymentHandler
  ''' <summary>
  ''' A payment gateway handler. It is built with its handler and merchant settings
  ''' (New(htPaymentHandler As Hashtable, htMerchant As Hashtable)); the caller fills the input
  ''' properties, calls one transaction method and reads the outcome from the result properties.
  ''' </summary>
  Public Interface IUniversalPaymentHandler
    ' Customer
    Property CustomerFirstName As String
    Property CustomerLastName As String
    Property CustomerStreetLine1 As String
    Property CustomerStreetLine2 As String
    Property CustomerCity As String
    Property CustomerState As String
    Property CustomerPostalCode As String
    Property CustomerCountry As String
    Property CustomerEMail As String
    Property CustomerPhone As String
    Property CustomerIPAddress As String
    Property ServerIPAddress As String

    ' Card, amount and bank account
    Property CreditCardNumber As String
    Property CreditCardExpMonth As String
    Property CreditCardExpYear As String
    Property CreditCardCVV As String
    Property CardType As String
    Property TransactionCurrency As String
    ''' <summary>
    ''' The amount is a Decimal, so it is passed without the rounding that floating-point types
    ''' bring.
    ''' </summary>
    Property TransactionAmount As Decimal
    Property TokenizeSale As Boolean
    Property RoutingNumber As String
    Property AccountNumber As String
    Property AccountType As String
    Property CheckNumber As String
    Property CheckType As String
    Property DriverLicenseNumber As String
    Property DriverLicenseStateCode As String
    Property SSN As String
    ''' <summary>
    ''' BirthDate is a non-nullable Date, so an unset value is Date's default rather than Nothing.
    ''' </summary>
    Property BirthDate As Date
    Property IsPaypalSelected As Boolean
    Property PaypalToken As String
    Property PaypalPayorId As String
    Property PaypalTransactionId As String

    ' Merchant and references
    Property MerchantLogon As String
    ''' <summary>
    ''' These three references are write-only: a handler can take them as input, but nothing in the
    ''' interface lets a caller read them back afterwards.
    ''' </summary>
    WriteOnly Property AuthReference As String
    WriteOnly Property VerbalAuthorizationCode As String
    WriteOnly Property CaptureReference As String
    Property CalnenixReferenceCode As String
    Property CalnenixCustomerIDReference As String
    Property CalnenixOrderNoReference As String
    Property CalnenixUser As String
    Property OriginalRequestToken As String
    Property OriginalTransactionReference As String
    ''' <summary>
    ''' ExtendedData carries extra named input values as string pairs, beside the fixed properties.
    ''' </summary>
    Property ExtendedData As IDictionary(Of String, String)

    ' Recurring billing and reference transactions
    Property Action As String
    Property ProfileID As String
    Property ProfileName As String
    Property InstallmentBeginDate As Date
    Property PayPeriod As String
    Property Term As Integer
    Property OptinalTransaction As String
    Property OptinalTransactionAmount As Decimal
    Property ReferenceTransactionType As String

    ' Results
    Property AuthorizationCode As String
    Property TransactionReference As String
    Property ResponseCode As String
    Property ResponseMessage As String
    Property AVSResponseCode As String
    Property CVVResponseCode As String
    Property ZIPResponseCode As String
    ''' <summary>
    ''' AuthorizationTime is a Date while AuthorizationTimeTaken is text, so any duration comes back
    ''' as a string.
    ''' </summary>
    Property AuthorizationTime As Date
    Property AuthorizationTimeTaken As String
    Property AuthorizationLog As String
    Property TransactionStatus As String
    Property ProcessorReconciliationID As String
    Property RequestToken As String
    Property ProcessorResponseCode As String
    Property ProcessorResponseMessage As String
    ''' <summary>Extra named results of the last transaction; Nothing when there are none.</summary>
    Function GetAdditionalResponses() As IDictionary(Of String, String)

    ' Transactions
    Sub AuthorizeTransaction()
    Sub SettleTransaction()
    Sub CreditTransaction()
    Sub ManualAuthorizeTransaction()
    Sub RecurringBillingTransaction()
    Sub VoidAuthorizedTransaction()
    Sub CustomerProfileTransaction()
    Sub ReferenceTransaction()
    Sub InquiryTransaction()
    Sub eCheckTransaction()
    Sub AccountVerificationTransaction()
  End Interface
End Namespace
