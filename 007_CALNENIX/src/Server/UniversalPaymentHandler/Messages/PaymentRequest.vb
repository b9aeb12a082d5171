Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' The fields every payment request carries to the payment server: the handler and merchant
  ''' settings, the customer, the card, the amount and the references. Each request type fixes
  ''' its TransactionType, which decides the extra fields the server reads.
  ''' </summary>
  <Serializable()>
  Public MustInherit Class PaymentRequest
    Implements Messaging.IMessage

    Protected Sub New(transactionType As String)
      _TransactionType = transactionType
    End Sub

    Private ReadOnly _TransactionType As String
    ''' <summary>PRE-SALE, SALE, VOID-PRE-SALE, CREDIT, MANUAL-AUTH, RECURRING-BILLING, ...</summary>
    Public ReadOnly Property TransactionType As String
      Get
        Return _TransactionType
      End Get
    End Property

    ' Handler and merchant
    Public Property PaymentHandler As String = String.Empty
    Public Property htPaymentHandler As Hashtable
    Public Property htMerchant As Hashtable
    Public Property MerchantID As String = String.Empty
    Public Property MerchantLogon As String = String.Empty

    ' Customer
    Public Property CustomerFirstName As String = String.Empty
    Public Property CustomerLastName As String = String.Empty
    Public Property CustomerStreetLine1 As String = String.Empty
    Public Property CustomerStreetLine2 As String = String.Empty
    Public Property CustomerCity As String = String.Empty
    Public Property CustomerState As String = String.Empty
    Public Property CustomerPostalCode As String = String.Empty
    Public Property CustomerCountry As String = String.Empty
    Public Property CustomerEMail As String = String.Empty
    Public Property CustomerPhone As String = String.Empty
    Public Property CustomerIPAddress As String = String.Empty

    ' Payment
    Public Property CreditCardNumber As String = String.Empty
    Public Property CreditCardExpMonth As String = String.Empty
    Public Property CreditCardExpYear As String = String.Empty
    Public Property CreditCardCVV As String = String.Empty
    Public Property CardType As String = String.Empty
    Public Property IsPaypalSelected As Boolean
    Public Property TransactionCurrency As String = String.Empty
    Public Property TransactionAmount As Decimal
    Public Property TokenizeSale As Boolean

    ' References
    Public Property OriginalRequestToken As String = String.Empty
    Public Property CalnenixReferenceCode As String = String.Empty
    Public Property CalnenixCustomerIDReference As String = String.Empty
    Public Property CalnenixOrderNoReference As String = String.Empty
    Public Property CalnenixUser As String = String.Empty
    ''' <summary>Named extra values for the handler (billing descriptor, POS data, ...).</summary>
    Public Property ExtendedData As IDictionary(Of String, String)
  End Class
End Namespace
