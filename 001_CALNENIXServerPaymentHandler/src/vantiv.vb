' Implements IUniversalPaymentHandler over the Litle SDK's LitleOnline client. Callers set the
' customer, card, check and reference properties, call one transaction method, then read result
' properties such as TransactionStatus, ResponseMessage and AuthorizationLog. The constructor
' merges a handler Hashtable and a merchant Hashtable into one settings dictionary, and
' GetConnection builds a new LitleOnline from it for every request. Each transaction method fills
' an SDK request through a Fill helper, sends it, and maps the response code through
' VantivResponse.xml in GetMessage; an uppercased mapped type of "APPROVED" counts as success.
' Results stay in instance fields between calls, and the profile and verification methods chain an
' authorization with a reversal.
Imports CALNENIX.Common
Imports Litle.Sdk
Imports CALNENIX.Server.PaymentHandler.PaymentHandlerInterface
Imports System.Security
Imports System.Xml

Public Class Vantiv
    Implements IUniversalPaymentHandler

#Region " - - - - - - - String Constants - - - - - - - "

    ''' <summary>
    ''' Keys looked up in the settings Hashtables. GetParameterValueFromHashTable also accepts each
    ''' key with underscores in place of spaces, so a table entry named "REPORT_GROUP" satisfies
    ''' REPORT_GROUP.
    ''' </summary>
    Private Const REPORT_GROUP As String = "REPORT GROUP"
    Private Const USER_NAME As String = "XML USER NAME"
    Private Const PASSWORD As String = "XML PASSWORD"
    Private Const MERCHANT_LOGON As String = "MERCHANT ID"
    Private Const SFTP_USERNAME As String = "SFTP USER NAME"
    Private Const SFTP_PASSWORD As String = "SFTP PASSWORD"
    Private Const SFTP_HOST_URL As String = "SFTP URL"
    Private Const ONLINE_BATCH_URL As String = "ONLINE BATCH URL"
    Private Const ONLINE_BATCH_PORT As String = "ONLINE BATCH PORT"
    Private Const KNOWN_HOSTS_FILE As String = "KNOWN HOSTS FILE"
    Private Const REQUEST_DIRECTORY As String = "REQUEST DIRECTORY"
    ''' <summary>
    ''' The TEST variants are read whenever PaymentHandlerServer is not exactly "PRODUCTION". That
    ''' includes a SANDBOX server, which has no SFTP or batch keys of its own.
    ''' </summary>
    Private Const SFTP_HOST_URL_TEST As String = "SFTP URL TEST"
    Private Const ONLINE_BATCH_URL_TEST As String = "ONLINE BATCH URL TEST"
    Private Const ONLINE_BATCH_PORT_TEST As String = "ONLINE BATCH PORT TEST"
#End Region

#Region " - - - - - - - Properties - - - - - - - "

    ''' <summary>
    ''' These settings are handed to every LitleOnline instance. Dictionary.Add throws
    ''' ArgumentException on a repeated key, so each key may be added only once within
    ''' SetPaymentHandlerProperties; SetMerchantProperties keeps or replaces an existing key
    ''' instead. A repeat surfaces as an ApplicationException from the constructor.
    ''' </summary>
    Private _dictionary As IDictionary = New Dictionary(Of String, String)
    'Customer Properties
    Private _CustomerFirstName As String
    ''' <summary>
    ''' The customer name, address, email and phone fields are read only by GetContact. It caps each
    ''' one when it builds the billing contact, for example first and last names at 25 characters
    ''' and street lines at 35.
    ''' </summary>
    Public Property CustomerFirstName As String Implements IUniversalPaymentHandler.CustomerFirstName
        Get
            Return _CustomerFirstName
        End Get
        Set(Value As String)
            _CustomerFirstName = Value
        End Set
    End Property

    Private _CustomerLastName As String
    Public Property CustomerLastName As String Implements IUniversalPaymentHandler.CustomerLastName
        Get
            Return _CustomerLastName
        End Get
        Set(Value As String)
            _CustomerLastName = Value
        End Set
    End Property

    Private _CustomerStreetLine1 As String
    Public Property CustomerStreetLine1 As String Implements IUniversalPaymentHandler.CustomerStreetLine1
        Get
            Return _CustomerStreetLine1
        End Get
        Set(Value As String)
            _CustomerStreetLine1 = Value
        End Set
    End Property

    Private _CustomerStreetLine2 As String
    Public Property CustomerStreetLine2 As String Implements IUniversalPaymentHandler.CustomerStreetLine2
        Get
            Return _CustomerStreetLine2
        End Get
        Set(Value As String)
            _CustomerStreetLine2 = Value
        End Set
    End Property

    Private _CustomerCity As String
    Public Property CustomerCity As String Implements IUniversalPaymentHandler.CustomerCity
        Get
            Return _CustomerCity
        End Get
        Set(Value As String)
            _CustomerCity = Value
        End Set
    End Property

    Private _CustomerState As String
    Public Property CustomerState As String Implements IUniversalPaymentHandler.CustomerState
        Get
            Return _CustomerState
        End Get
        Set(Value As String)
            _CustomerState = Value
        End Set
    End Property

    Private _CustomerPostalCode As String
    Public Property CustomerPostalCode As String Implements IUniversalPaymentHandler.CustomerPostalCode
        Get
            Return _CustomerPostalCode
        End Get
        Set(Value As String)
            _CustomerPostalCode = Value
        End Set
    End Property

    Private _CustomerCountry As String
    Public Property CustomerCountry As String Implements IUniversalPaymentHandler.CustomerCountry
        Get
            Return _CustomerCountry
        End Get
        Set(Value As String)
            _CustomerCountry = Value
        End Set
    End Property

    Private _CustomerEMail As String
    Public Property CustomerEMail As String Implements IUniversalPaymentHandler.CustomerEMail
        Get
            Return _CustomerEMail
        End Get
        Set(Value As String)
            _CustomerEMail = Value
        End Set
    End Property

    Private _CustomerPhone As String
    Public Property CustomerPhone As String Implements IUniversalPaymentHandler.CustomerPhone
        Get
            Return _CustomerPhone
        End Get
        Set(value As String)
            ' Everything except digits is stripped, so "(555) 123-4567" is stored as "5551234567".
            ' Null or empty input is stored as given. GetContact later caps the result at 20
            ' characters.
            If Not String.IsNullOrEmpty(value) Then value = System.Text.RegularExpressions.Regex.Replace(value, "[^\d]", String.Empty)
            _CustomerPhone = value
        End Set
    End Property

    Private _CustomerIPAddress As String
    Public Property CustomerIPAddress As String Implements IUniversalPaymentHandler.CustomerIPAddress
        Get
            Return _CustomerIPAddress
        End Get
        Set(Value As String)
            _CustomerIPAddress = Value
        End Set
    End Property

    Private _ServerIPAddress As String
    Public Property ServerIPAddress As String Implements IUniversalPaymentHandler.ServerIPAddress
        Get
            Return _ServerIPAddress
        End Get
        Set(Value As String)
            _ServerIPAddress = Value
        End Set
    End Property

    'Credit Card properties
    Private _creditCardNumber As String
    ''' <summary>
    ''' The getter runs CALNENIX.Common.Encryption.Decrypt on every read, while the setter stores
    ''' the value untouched. A value assigned here must therefore be encrypted text for reads to
    ''' yield the card number used by the Fill methods.
    ''' </summary>
    Public Property CreditCardNumber As String Implements IUniversalPaymentHandler.CreditCardNumber
        Get
            Return CALNENIX.Common.Encryption.Decrypt(_creditCardNumber)
        End Get
        Set(Value As String)
            _creditCardNumber = Value
        End Set
    End Property

    Private _creditCardExpMonth As String
    Public Property CreditCardExpMonth As String Implements IUniversalPaymentHandler.CreditCardExpMonth
        Get
            Return _creditCardExpMonth
        End Get
        Set(Value As String)
            _creditCardExpMonth = Value
        End Set
    End Property

    Private _creditCardExpYear As String
    Public Property CreditCardExpYear As String Implements IUniversalPaymentHandler.CreditCardExpYear
        Get
            Return _creditCardExpYear
        End Get
        Set(Value As String)
            _creditCardExpYear = Value
        End Set
    End Property

    Private _creditCardCVV As String
    ''' <summary>
    ''' Read through Decrypt, like CreditCardNumber, and sent as cardValidationNum capped at 4
    ''' characters.
    ''' </summary>
    Public Property CreditCardCVV As String Implements IUniversalPaymentHandler.CreditCardCVV
        Get
            Return CALNENIX.Common.Encryption.Decrypt(_creditCardCVV)
        End Get
        Set(Value As String)
            _creditCardCVV = Value
        End Set
    End Property

    'Transaction Information
    Private _TransactionCurrency As String
    Public Property TransactionCurrency As String Implements IUniversalPaymentHandler.TransactionCurrency
        Get
            Return _TransactionCurrency
        End Get
        Set(Value As String)
            _TransactionCurrency = Value
        End Set
    End Property

    Private _transactionAmount As Decimal
    ''' <summary>
    ''' Held in major currency units. GetTransactionAmount scales it to the integer that is sent, so
    ''' 12.34 becomes 1234 unless TransactionCurrency is "JPY".
    ''' </summary>
    Public Property TransactionAmount As Decimal Implements IUniversalPaymentHandler.TransactionAmount
        Get
            Return _transactionAmount
        End Get
        Set(Value As Decimal)
            _transactionAmount = Value
        End Set
    End Property

    Private _TokenizeSale As Boolean
    Public Property TokenizeSale As Boolean Implements IUniversalPaymentHandler.TokenizeSale
        Get
            Return _TokenizeSale
        End Get
        Set(value As Boolean)
            _TokenizeSale = value
        End Set
    End Property

    'Additional State properties
    Private _routingNumber As String
    Public Property RoutingNumber As String Implements IUniversalPaymentHandler.RoutingNumber
        Get
            Return _routingNumber
        End Get
        Set(Value As String)
            _routingNumber = Value
        End Set
    End Property

    Private _accountNumber As String
    Public Property AccountNumber As String Implements IUniversalPaymentHandler.AccountNumber
        Get
            Return _accountNumber
        End Get
        Set(Value As String)
            _accountNumber = Value
        End Set
    End Property

    Private _accountType As String
    Public Property AccountType As String Implements IUniversalPaymentHandler.AccountType
        Get
            Return _accountType
        End Get
        Set(Value As String)
            _accountType = Value
        End Set
    End Property

    Private _checkNumber As String
    Public Property CheckNumber As String Implements IUniversalPaymentHandler.CheckNumber
        Get
            Return _checkNumber
        End Get
        Set(Value As String)
            _checkNumber = Value
        End Set
    End Property

    Private _checkType As String
    Public Property CheckType As String Implements IUniversalPaymentHandler.CheckType
        Get
            Return _checkType
        End Get
        Set(Value As String)
            _checkType = Value
        End Set
    End Property

    Private _driverLicenseNumber As String
    Public Property DriverLicenseNumber As String Implements IUniversalPaymentHandler.DriverLicenseNumber
        Get
            Return _driverLicenseNumber
        End Get
        Set(Value As String)
            _driverLicenseNumber = Value
        End Set
    End Property

    Private _driverLicenseStateCode As String
    Public Property DriverLicenseStateCode As String Implements IUniversalPaymentHandler.DriverLicenseStateCode
        Get
            Return _driverLicenseStateCode
        End Get
        Set(Value As String)
            _driverLicenseStateCode = Value
        End Set
    End Property

    Private _ssn As String
    Public Property SSN As String Implements IUniversalPaymentHandler.SSN
        Get
            Return _ssn
        End Get
        Set(Value As String)
            _ssn = Value
        End Set
    End Property

    Private _birthDate As DateTime
    Public Property BirthDate As DateTime Implements IUniversalPaymentHandler.BirthDate
        Get
            Return _birthDate
        End Get
        Set(Value As DateTime)
            _birthDate = Value
        End Set
    End Property

    'Merchant Properties
    Private _MerchantLogon As String
    Public Property MerchantLogon As String Implements IUniversalPaymentHandler.MerchantLogon
        Get
            Return _MerchantLogon
        End Get
        Set(Value As String)
            _MerchantLogon = Value
        End Set
    End Property

    'Referece Transaction
    Private _AuthReference As String
    ''' <summary>
    ''' Read only by VoidAuthorizedTransaction, which uses it as the reversal target when
    ''' TransactionReference is Nothing.
    ''' </summary>
    Public WriteOnly Property AuthReference As String Implements IUniversalPaymentHandler.AuthReference
        Set(Value As String)
            _AuthReference = Value
        End Set
    End Property

    'VerbalAuthorization 
    Private _VerbalAuthorizationCode As String
    Public WriteOnly Property VerbalAuthorizationCode As String Implements IUniversalPaymentHandler.VerbalAuthorizationCode
        Set(Value As String)
            _VerbalAuthorizationCode = Value
        End Set
    End Property

    'Capture Reference
    Private _CaptureReference As String
    Public WriteOnly Property CaptureReference As String Implements IUniversalPaymentHandler.CaptureReference
        Set(Value As String)
            _CaptureReference = Value
        End Set
    End Property

    'CALNENIX Referrence Properties
    Private _CalnenixReferenceCode As String
    Public Property CalnenixReferenceCode As String Implements IUniversalPaymentHandler.CalnenixReferenceCode
        Get
            Return _CalnenixReferenceCode
        End Get
        Set(Value As String)
            _CalnenixReferenceCode = Value
        End Set
    End Property

    Private _calnenixCustomerIDReference As String
    Public Property CalnenixCustomerIDReference As String Implements IUniversalPaymentHandler.CalnenixCustomerIDReference
        Get
            Return _calnenixCustomerIDReference
        End Get
        Set(Value As String)
            _calnenixCustomerIDReference = Value
        End Set
    End Property

    Private _calnenixOrderNoReference As String
    Public Property CalnenixOrderNoReference As String Implements IUniversalPaymentHandler.CalnenixOrderNoReference
        Get
            Return _calnenixOrderNoReference
        End Get
        Set(Value As String)
            _calnenixOrderNoReference = Value
        End Set
    End Property

    'Calnenix User
    Private _CalnenixUser As String
    Public Property CalnenixUser As String Implements IUniversalPaymentHandler.CalnenixUser
        Get
            Return _CalnenixUser
        End Get
        Set(Value As String)
            _CalnenixUser = Value
        End Set
    End Property

    'Orignal Request token
    Private _originalrequestToken As String
    Public Property OriginalRequestToken As String Implements IUniversalPaymentHandler.OriginalRequestToken
        Get
            Return _originalrequestToken
        End Get
        Set(Value As String)
            _originalrequestToken = Value
        End Set
    End Property

    'Orignal Transaction Reference
    Private _originalTransactionReference As String
    ''' <summary>
    ''' A value that starts with "PROFILE" makes CustomerProfileTransaction and
    ''' AccountVerificationTransaction send a token reference transaction.
    ''' AuthorizationReversalTransaction overwrites the backing field with the id of the
    ''' authorization it reversed.
    ''' </summary>
    Public Property OriginalTransactionReference As String Implements IUniversalPaymentHandler.OriginalTransactionReference
        Get
            Return _originalTransactionReference
        End Get
        Set(Value As String)
            _originalTransactionReference = Value
        End Set
    End Property

    'Action
    Private _Action As String
    Public Property Action As String Implements IUniversalPaymentHandler.Action
        Get
            Return _Action
        End Get
        Set(Value As String)
            _Action = Value
        End Set
    End Property

    'Profile ID
    Private _ProfileID As String
    ''' <summary>
    ''' Sent as the litleToken, capped at 25 characters. This happens only when neither matching
    ''' track data nor a card number is present.
    ''' </summary>
    Public Property ProfileID As String Implements IUniversalPaymentHandler.ProfileID
        Get
            Return _ProfileID
        End Get
        Set(Value As String)
            _ProfileID = Value
        End Set
    End Property

    'Profile Name
    Private _ProfileName As String
    Public Property ProfileName As String Implements IUniversalPaymentHandler.ProfileName
        Get
            Return _ProfileName
        End Get
        Set(Value As String)
            _ProfileName = Value
        End Set
    End Property

    'Installment Begin Date
    Private _InstallmentBeginDate As String
    ''' <summary>
    ''' The date is held as text. The setter converts it with VB's implicit Date-to-String
    ''' conversion and the getter parses it back with CDate, so the round trip depends on the
    ''' current culture's date format.
    ''' </summary>
    Public Property InstallmentBeginDate As Date Implements IUniversalPaymentHandler.InstallmentBeginDate
        Get
            Return CDate(_InstallmentBeginDate)
        End Get
        Set(Value As Date)
            _InstallmentBeginDate = Value
        End Set
    End Property

    'Pay Period
    Private _PayPeriod As String
    Public Property PayPeriod As String Implements IUniversalPaymentHandler.PayPeriod
        Get
            Return _PayPeriod
        End Get
        Set(Value As String)
            _PayPeriod = Value
        End Set
    End Property

    'Term
    Private _Term As Int32
    Public Property Term As Integer Implements IUniversalPaymentHandler.Term
        Get
            Return _Term
        End Get
        Set(Value As Integer)
            _Term = Value
        End Set
    End Property

    'Optional Transaction
    Private _OptinalTransaction As String
    ''' <summary>
    ''' An unset or empty value reads as "A". Assigning Nothing or an empty string brings that
    ''' default back.
    ''' </summary>
    Public Property OptinalTransaction As String Implements IUniversalPaymentHandler.OptinalTransaction
        Get
            If String.IsNullOrEmpty(_OptinalTransaction) Then
                Return "A"
            Else
                Return _OptinalTransaction
            End If
        End Get
        Set(Value As String)
            _OptinalTransaction = Value
        End Set
    End Property

    'Optional Transaction Amount
    Private _OptinalTransactionAmount As Decimal
    Public Property OptinalTransactionAmount As Decimal Implements IUniversalPaymentHandler.OptinalTransactionAmount
        Get
            Return _OptinalTransactionAmount
        End Get
        Set(Value As Decimal)
            _OptinalTransactionAmount = Value
        End Set
    End Property

    'Reference Transaction Type
    Private _ReferenceTransactionType As String
    Public Property ReferenceTransactionType As String Implements IUniversalPaymentHandler.ReferenceTransactionType
        Get
            Return _ReferenceTransactionType
        End Get
        Set(Value As String)
            _ReferenceTransactionType = Value
        End Set
    End Property


    'Additional Response Properties
    Private _CardType As String
    ''' <summary>
    ''' The Fill methods parse this case-sensitively into methodOfPaymentTypeEnum. A name that does
    ''' not parse leaves the card type unset on the request.
    ''' </summary>
    Public Property CardType As String Implements IUniversalPaymentHandler.CardType
        Get
            Return _CardType
        End Get
        Set(Value As String)
            _CardType = Value
        End Set
    End Property

    Private _AuthorizationCode As String
    Public Property AuthorizationCode As String Implements IUniversalPaymentHandler.AuthorizationCode
        Get
            Return _AuthorizationCode
        End Get
        Set(Value As String)
            _AuthorizationCode = Value
        End Set
    End Property

    Private _TransactionReference As String
    Public Property TransactionReference As String Implements IUniversalPaymentHandler.TransactionReference
        Get
            Return _TransactionReference
        End Get
        Set(Value As String)
            _TransactionReference = Value
        End Set
    End Property

    Private _ResponseCode As String
    ''' <summary>
    ''' Holds the raw response code from the processor. GetMessage looks it up in VantivResponse.xml
    ''' to fill ResponseMessage and ProcessorResponseCode.
    ''' </summary>
    Public Property ResponseCode As String Implements IUniversalPaymentHandler.ResponseCode
        Get
            Return _ResponseCode
        End Get
        Set(Value As String)
            _ResponseCode = Value
        End Set
    End Property

    Private _ResponseMessage As String
    Public Property ResponseMessage As String Implements IUniversalPaymentHandler.ResponseMessage
        Get
            Return _ResponseMessage
        End Get
        Set(Value As String)
            _ResponseMessage = Value
        End Set
    End Property

    Private _AVSResponseCode As String
    Public Property AVSResponseCode As String Implements IUniversalPaymentHandler.AVSResponseCode
        Get
            Return _AVSResponseCode
        End Get
        Set(Value As String)
            _AVSResponseCode = Value
        End Set
    End Property

    Private _CVVResponseCode As String
    Public Property CVVResponseCode As String Implements IUniversalPaymentHandler.CVVResponseCode
        Get
            Return _CVVResponseCode
        End Get
        Set(Value As String)
            _CVVResponseCode = Value
        End Set
    End Property

    Private _ZIPResponseCode As String
    Public Property ZIPResponseCode As String Implements IUniversalPaymentHandler.ZIPResponseCode
        Get
            Return _ZIPResponseCode
        End Get
        Set(Value As String)
            _ZIPResponseCode = Value
        End Set
    End Property

    Private _AuthorizationTime As DateTime
    Public Property AuthorizationTime As DateTime Implements IUniversalPaymentHandler.AuthorizationTime
        Get
            Return _AuthorizationTime
        End Get
        Set(Value As DateTime)
            _AuthorizationTime = Value
        End Set
    End Property

    Private _AuthorizationTimeTaken As String
    ''' <summary>
    ''' Formatted from TimeSpan.TotalSeconds with six decimals, so a call that takes a quarter
    ''' second reads "0.250000 sec".
    ''' </summary>
    Public Property AuthorizationTimeTaken As String Implements IUniversalPaymentHandler.AuthorizationTimeTaken
        Get
            Return _AuthorizationTimeTaken
        End Get
        Set(Value As String)
            _AuthorizationTimeTaken = Value
        End Set
    End Property

    Private _AuthorizationLog As String = String.Empty
    ''' <summary>
    ''' Starts empty. AuthorizeTransaction, ReferenceTransaction and eCheckTransaction replace it
    ''' with the fill result. CreditTransaction only appends to it. All of them then append response
    ''' details or exception messages.
    ''' </summary>
    Public Property AuthorizationLog As String Implements IUniversalPaymentHandler.AuthorizationLog
        Get
            Return _AuthorizationLog
        End Get
        Set(Value As String)
            _AuthorizationLog = Value
        End Set
    End Property

    Private _TransactionStatus As String = String.Empty
    ''' <summary>
    ''' Card and credit requests set this to "FAILED" before sending and change it to "SUCCESS" only
    ''' on an approved response. eCheckTransaction resets it to an empty string instead, so a
    ''' declined check leaves it empty.
    ''' </summary>
    Public Property TransactionStatus As String Implements IUniversalPaymentHandler.TransactionStatus
        Get
            Return _TransactionStatus
        End Get
        Set(Value As String)
            _TransactionStatus = Value
        End Set
    End Property

    Private _processorReconciliationID As String
    Public Property ProcessorReconciliationID As String Implements IUniversalPaymentHandler.ProcessorReconciliationID
        Get
            Return _processorReconciliationID
        End Get
        Set(Value As String)
            _processorReconciliationID = Value
        End Set
    End Property

    Private _requestToken As String
    Public Property RequestToken As String Implements IUniversalPaymentHandler.RequestToken
        Get
            Return _requestToken
        End Get
        Set(Value As String)
            _requestToken = Value
        End Set
    End Property

    Private _ProcessorResponseCode As String
    ''' <summary>
    ''' Receives the ResponseType column from GetMessage, and the callers uppercase it. "APPROVED"
    ''' is the only value that selects a success branch.
    ''' </summary>
    Public Property ProcessorResponseCode As String Implements IUniversalPaymentHandler.ProcessorResponseCode
        Get
            Return _ProcessorResponseCode
        End Get
        Set(Value As String)
            _ProcessorResponseCode = Value
        End Set
    End Property

    Private _ProcessorResponseMessage As String
    Public Property ProcessorResponseMessage As String Implements IUniversalPaymentHandler.ProcessorResponseMessage
        Get
            Return _ProcessorResponseMessage
        End Get
        Set(Value As String)
            _ProcessorResponseMessage = Value
        End Set
    End Property

    Private _AdditionalResponse As IDictionary(Of String, String) = Nothing
    ''' <summary>
    ''' Creates the dictionary on first use and overwrites a repeated name. An entry from an earlier
    ''' call on this instance therefore survives unless it is replaced. An empty name is ignored,
    ''' and a Nothing value is stored as given.
    ''' </summary>
    Private Sub AddToAdditionalResponse(ParamName As String, ParamValue As String)
        If Not String.IsNullOrEmpty(ParamName) Then
            If _AdditionalResponse Is Nothing Then _AdditionalResponse = New Dictionary(Of String, String)
            If _AdditionalResponse.ContainsKey(ParamName) Then
                _AdditionalResponse(ParamName) = ParamValue
            Else
                _AdditionalResponse.Add(ParamName, ParamValue)
            End If
        End If
    End Sub

    Public Function GetAdditionalResponses() As IDictionary(Of String, String) Implements IUniversalPaymentHandler.GetAdditionalResponses
        ' Returns Nothing until one of the Check helpers has added an entry.
        Return _AdditionalResponse
    End Function

    Public Property ExtendedData As IDictionary(Of String, String) Implements IUniversalPaymentHandler.ExtendedData
    Private Function GetExtendedData(ParamName As String) As String
        ' Returns an empty string for an empty name, a Nothing ExtendedData or a missing key.
        ' Callers therefore only need String.IsNullOrEmpty to test for presence.
        If Not String.IsNullOrEmpty(ParamName) AndAlso ExtendedData IsNot Nothing AndAlso ExtendedData.ContainsKey(ParamName) Then
            Return ExtendedData(ParamName)
        Else
            Return String.Empty
        End If
    End Function

    'Paypal Transaction
    Private _PaypalSelected As Boolean
    ''' <summary>
    ''' Only AuthorizeTransaction reads this flag. When it is set, the request is filled by
    ''' FillPaypalValuesForAuthorization instead of the card filler.
    ''' </summary>
    Public Property IsPaypalSelected As Boolean Implements IUniversalPaymentHandler.IsPaypalSelected
        Get
            Return _PaypalSelected
        End Get
        Set(Value As Boolean)
            _PaypalSelected = Value
        End Set
    End Property
    Private _paypalToken As String
    Public Property PaypalToken As String Implements IUniversalPaymentHandler.PaypalToken
        Get
            Return _paypalToken
        End Get
        Set(value As String)
            _paypalToken = value
        End Set
    End Property

    Private _paypalPayorId As String
    Public Property PaypalPayorId As String Implements IUniversalPaymentHandler.PaypalPayorId
        Get
            Return _paypalPayorId
        End Get
        Set(value As String)
            _paypalPayorId = value
        End Set
    End Property

    Private _paypalTransactionId As String
    Public Property PaypalTransactionId As String Implements IUniversalPaymentHandler.PaypalTransactionId
        Get
            Return _paypalTransactionId
        End Get
        Set(value As String)
            _paypalTransactionId = value
        End Set
    End Property

#End Region

#Region " - - - - - - - Variables - - - - - - - "

    ''' <summary>
    ''' Filled once by the constructor from the two settings tables. IndustryType drives
    ''' GetOrderSource. RejectedAVSCodes, RejectedCVVCodes, IgnoreAVS and IgnoreCVV drive the checks
    ''' that run after an approval.
    ''' </summary>
    Private HostURL As String
    Private IndustryType As String
    Private ProxyURL As String
    Private ProxyPort As String
    Private TransactionTimeOut As String
    Private PaymentHandlerServer As String
    Private RejectedAVSCodes As String
    Private RejectedCVVCodes As String
    Private TransactionType As String
    Private TerminalID As String
    Private MerchantPassword As String
    Private MerchantCurrency As String
    Private IgnoreAVS As String
    Private IgnoreCVV As String
    Private CcpAuthHoldPeriod As String
    Private ForceRefund As String

#End Region

#Region " - - - - - - - Constructor - - - - - - - "

    Public Sub New(ByVal htPaymentHandler As Hashtable, _
                   ByVal htMerchant As Hashtable)
        ' Handler settings must be loaded first. SetMerchantSetting can then replace a handler
        ' value with a non-empty merchant value, or add a key the handler table did not supply.
        ' Either step can throw an ApplicationException out of the constructor.
        SetPaymentHandlerProperties(htPaymentHandler)
        SetMerchantProperties(htMerchant)
    End Sub

#End Region

#Region " - - - - - - - Authorize Transaction - - - - - - - "

    'Do an authorization transaction with given card information
    Public Sub AuthorizeTransaction() Implements IUniversalPaymentHandler.AuthorizeTransaction
        ' Authorizes a card, track, token or PayPal payment and fills the result properties. Every
        ' failure path, whether a fill error, an empty response or an exception, leaves
        ' TransactionStatus at "FAILED" and records the reason in AuthorizationLog.
        Try
            Dim Autho As authorization
            Dim TransactionTimeStarted As DateTime
            Dim TransactionTimeFinished As DateTime
            Dim TransactionTimeTaken As TimeSpan
            Dim AuthoResp As authorizationResponse
            Dim Description As String
            Try
                TransactionType = "AUTHORIZATION"
                'Set default Parameter
                TransactionStatus = "FAILED"
                Autho = New authorization
                If IsPaypalSelected Then
                    ' The fill result replaces AuthorizationLog. An error text from it stops
                    ' the request below and leaves the status FAILED.
                    AuthorizationLog = FillPaypalValuesForAuthorization(Autho)
                Else
                    AuthorizationLog = FillCreditCardValuesForAuthorization(Autho)
                End If
                ' A non-empty fill result is an error text. The request is never sent, and the
                ' text stays as the whole log.
                If Not String.IsNullOrEmpty(AuthorizationLog) Then Exit Sub
                ' The timing brackets only the network call. AuthorizationTime is the local finish
                ' time, and AuthorizationTimeTaken is the gap between start and finish in seconds.
                TransactionTimeStarted = Now
                AuthoResp = GetConnection().Authorize(Autho)
                TransactionTimeFinished = Now
                TransactionTimeTaken = TransactionTimeFinished.Subtract(TransactionTimeStarted)
                AuthorizationTimeTaken = TransactionTimeTaken.TotalSeconds.ToString("0.000000") & " sec"
                AuthorizationTime = TransactionTimeFinished

                ' A missing response, or one without a response code, only adds "unknown error" to
                ' the log. ResponseCode, ResponseMessage and TransactionReference keep whatever
                ' they held before.
                If AuthoResp Is Nothing OrElse String.IsNullOrEmpty(AuthoResp.response) Then
                    AuthorizationLog &= System.Environment.NewLine & "unknown error"
                Else
                    If Not AuthoResp Is Nothing Then
                        ResponseCode = AuthoResp.response
                        Description = String.Empty
                        ' The ByRef arguments are properties, so VB copies GetMessage's results
                        ' back into ResponseMessage and ProcessorResponseCode when the call
                        ' returns. If GetMessage throws, the Catch below logs the message and
                        ' TransactionReference is never set.
                        GetMessage(ResponseCode, ResponseMessage, ProcessorResponseCode, Description)
                        TransactionReference = CStr(AuthoResp.litleTxnId)
                        If Not String.IsNullOrEmpty(ProcessorResponseCode) Then
                            ' VantivResponse.xml or GetMessage's fallback supplies mixed case such
                            ' as "Approved". Uppercasing makes it match the "APPROVED" case below.
                            ProcessorResponseCode = ProcessorResponseCode.ToUpper()
                        End If
                        AuthorizationLog &= System.Environment.NewLine & "ResponseCode : " & ResponseCode & System.Environment.NewLine & _
                                                "PN Reference : " & TransactionReference & System.Environment.NewLine & _
                                                "Response Message : " & ResponseMessage & System.Environment.NewLine & _
                                                "Description : " & Description
                        ' Token details are taken from any response, including a decline.
                        ' ProcessorResponseMessage changes only when both the token code and the
                        ' token message are present.
                        If Not AuthoResp.tokenResponse Is Nothing Then
                            RequestToken = AuthoResp.tokenResponse.litleToken
                            If Not String.IsNullOrEmpty(AuthoResp.tokenResponse.tokenResponseCode) AndAlso Not String.IsNullOrEmpty(AuthoResp.tokenResponse.tokenMessage) Then
                                ProcessorResponseMessage = AuthoResp.tokenResponse.tokenResponseCode & " :" & AuthoResp.tokenResponse.tokenMessage
                            End If
                        End If

                        ' The AVS and CVV results must be stored before AuthorizeAVS and
                        ' AuthorizeCVV run in the approved branch, because those checks read the
                        ' properties set here.
                        If Not AuthoResp.fraudResult Is Nothing Then
                            'Get AVS & CVV Response Code
                            AVSResponseCode = AuthoResp.fraudResult.avsResult
                            CVVResponseCode = AuthoResp.fraudResult.cardValidationResult
                        End If
                        Select Case ProcessorResponseCode
                            Case "APPROVED"
                                TransactionStatus = "SUCCESS"
                                AuthorizationCode = AuthoResp.authCode
                                ' These checks can change an approved authorization to FAILED
                                ' locally without contacting the processor. AuthorizationCode and
                                ' the token are kept in that case.
                                AuthorizeAVS()
                                AuthorizeCVV()
                                CheckAccountUpdated(AuthoResp)
                            Case Else
                                ' A message from VantivResponse.xml wins. The processor's own
                                ' message is used only when the lookup found nothing, and "unknown
                                ' error" only when that is empty too.
                                If String.IsNullOrEmpty(ResponseMessage) Then
                                    If Not String.IsNullOrEmpty(AuthoResp.message) Then
                                        ResponseMessage = AuthoResp.message
                                    Else
                                        ResponseMessage = "unknown error"
                                    End If
                                End If
                        End Select
                    End If
                    ' The enhanced-response checks run for declines as well as approvals. Each one
                    ' catches its own errors, so none of them can change the transaction outcome.
                    CheckAffluenceIndicator(AuthoResp)
                    CheckPrePaidFlag(AuthoResp)
                    CheckIssuerCountry(AuthoResp)
                    CheckCardProductType(AuthoResp)
                End If
            Catch ex As Exception
                ' An exception from the connection, the request or GetMessage ends up here. Only
                ' its message is appended, and the status stays FAILED.
                AuthorizationLog &= System.Environment.NewLine & ex.Message
            End Try
        Finally
        End Try
    End Sub

#End Region

#Region " - - - - - - - Settle Auth Only Transaction - - - - - - - "

    Public Sub SettleTransaction() Implements IUniversalPaymentHandler.SettleTransaction

    End Sub

#End Region

#Region " - - - - - - - Credit (Refund) Transaction - - - - - - - "

    ''' <summary>
    ''' Refund. AuthorizationLog is not reset, so this call appends to any log from an earlier
    ''' call on this instance. A fill error is appended to the log and the refund is not sent.
    ''' </summary>
    Public Sub CreditTransaction() Implements IUniversalPaymentHandler.CreditTransaction
        ' Sends a refund built by FillCreditCardValuesForCredit and interprets the reply the same
        ' way AuthorizeTransaction does. It skips the AVS, CVV and enhanced-response checks.
        Try

            Dim credit As credit
            Dim TransactionTimeStarted As DateTime
            Dim TransactionTimeFinished As DateTime
            Dim TransactionTimeTaken As TimeSpan
            Dim CreditResp As creditResponse
            Dim Description As String
            Try
                TransactionType = "CREDIT"
                'Default TransactionStatus to Fail
                TransactionStatus = "FAILED"
                credit = New credit
                Dim FillResult As String = FillCreditCardValuesForCredit(credit)
                If Not String.IsNullOrEmpty(FillResult) Then
                    AuthorizationLog &= System.Environment.NewLine & FillResult
                    Exit Sub
                End If

                TransactionTimeStarted = Now
                ' A new LitleOnline is built from the shared settings dictionary for this one
                ' request.
                CreditResp = GetConnection().Credit(credit)
                TransactionTimeFinished = Now
                TransactionTimeTaken = TransactionTimeFinished.Subtract(TransactionTimeStarted)
                AuthorizationTimeTaken = TransactionTimeTaken.TotalSeconds.ToString("0.000000") & " sec"
                AuthorizationTime = TransactionTimeFinished

                If CreditResp Is Nothing OrElse String.IsNullOrEmpty(CreditResp.response) Then
                    AuthorizationLog &= System.Environment.NewLine & "unknown error"
                Else
                    If Not CreditResp Is Nothing Then
                        ResponseCode = CreditResp.response
                        Description = String.Empty
                        GetMessage(ResponseCode, ResponseMessage, ProcessorResponseCode, Description)
                        TransactionReference = CStr(CreditResp.litleTxnId)
                        If Not String.IsNullOrEmpty(ProcessorResponseCode) Then
                            ProcessorResponseCode = ProcessorResponseCode.ToUpper()
                        End If
                        AuthorizationLog &= System.Environment.NewLine & "ResponseCode : " & ResponseCode & System.Environment.NewLine & _
                                            "PN Reference : " & TransactionReference & System.Environment.NewLine & _
                                            "Response Message : " & ResponseMessage & System.Environment.NewLine & _
                                            "Description : " & Description
                        Select Case ProcessorResponseCode
                            Case "APPROVED"
                                TransactionStatus = "SUCCESS"
                                ' A credit reply is stored with its response code in
                                ' AuthorizationCode rather than an authorization code.
                                AuthorizationCode = CreditResp.response
                                ' Unlike in AuthorizeTransaction, token details are read only when
                                ' the refund is approved.
                                If Not CreditResp.tokenResponse Is Nothing Then
                                    RequestToken = CreditResp.tokenResponse.litleToken
                                    If Not String.IsNullOrEmpty(CreditResp.tokenResponse.tokenResponseCode) AndAlso Not String.IsNullOrEmpty(CreditResp.tokenResponse.tokenMessage) Then
                                        ProcessorResponseMessage = CreditResp.tokenResponse.tokenResponseCode & " :" & CreditResp.tokenResponse.tokenMessage
                                    End If
                                End If
                            Case Else
                                If String.IsNullOrEmpty(ResponseMessage) Then
                                    If Not String.IsNullOrEmpty(CreditResp.message) Then
                                        ResponseMessage = CreditResp.message
                                    Else
                                        ResponseMessage = "unknown error"
                                    End If
                                End If
                        End Select
                    End If
                End If

            Catch ex As Exception
                AuthorizationLog &= System.Environment.NewLine & ex.Message
            End Try
        Finally
        End Try
    End Sub

#End Region

#Region " - - - - - - - Manual Authorize Auth Only Transaction - - - - - - - "

    Public Sub ManualAuthorizeTransaction() Implements IUniversalPaymentHandler.ManualAuthorizeTransaction

    End Sub

#End Region

#Region " - - - - - - - Rcrrng Billgn Auth Only Transaction - - - - - - - "

    Public Sub RecurringBillingTransaction() Implements IUniversalPaymentHandler.RecurringBillingTransaction

    End Sub

#End Region

#Region " - - - - - - - Void Authorized Transaction - - - - - - - "

    Public Sub VoidAuthorizedTransaction() Implements IUniversalPaymentHandler.VoidAuthorizedTransaction
        ' When no TransactionReference exists, the value written to AuthReference is used.
        ' Otherwise the current TransactionReference is copied into AuthReference, even when
        ' AuthReference was set separately.
        If TransactionReference Is Nothing And _AuthReference IsNot Nothing Then
            TransactionReference = _AuthReference
        Else
            _AuthReference = TransactionReference
        End If
        Dim tid As Long
        ' The processor transaction id must parse as a Long. A Nothing or non-numeric reference
        ' means no reversal is sent and nothing is reported.
        If Long.TryParse(TransactionReference, tid) Then
            AuthorizationReversalTransaction(tid)
        End If
    End Sub

#End Region

#Region " - - - - - - - Customer Profile Transaction - - - - - - - "

    Public Sub CustomerProfileTransaction() Implements IUniversalPaymentHandler.CustomerProfileTransaction
        ' With a non-JPY currency, the one-unit amount is sent as 100 by GetTransactionAmount. In
        ' JPY it is sent as 1.
        TransactionAmount = 1D
        If Not String.IsNullOrEmpty(CalnenixReferenceCode) Then
            CalnenixOrderNoReference = CalnenixReferenceCode
        End If
        ' The order number gets an "O" suffix, so CalnenixReferenceCode "A100" is sent as
        ' "A100O". When CalnenixReferenceCode is empty, the suffix is added to whatever
        ' CalnenixOrderNoReference already holds; a Nothing value gives just "O".
        CalnenixOrderNoReference &= "O"
        ' Cleared so that the approval test below reflects only this call. When the fill fails,
        ' GetMessage never runs, so the code stays empty and no void follows.
        ProcessorResponseCode = String.Empty
        ' The prefix is removed from the reference to get the token, so "PROFILE12345" gives
        ' ProfileID "12345".
        If Not String.IsNullOrEmpty(OriginalTransactionReference) AndAlso OriginalTransactionReference.StartsWith("PROFILE") Then
            'tokenized reference transaction
            ProfileID = OriginalTransactionReference.Replace("PROFILE", String.Empty)
            ReferenceTransaction()
        Else
            AuthorizeTransaction()
        End If
        If ProcessorResponseCode = "APPROVED" Then
            ' The one-unit authorization is reversed straight away. Any approval triggers the
            ' reversal, including one that AuthorizeAVS or AuthorizeCVV turned into FAILED.
            VoidAuthorizedTransaction()
        End If
        ' ProfileID is read after the void. On an approved authorization it therefore holds
        ' the transaction id returned by the reversal, and the authorization's own id has
        ' moved to OriginalTransactionReference. On a decline no void runs, and this is the
        ' declined authorization's id.
        ProfileID = TransactionReference
    End Sub

#End Region

#Region " - - - - - - - Reference Transaction - - - - - - - "

    ''' <summary>
    ''' Authorizes against a stored token or card without PayPal support. Unlike
    ''' AuthorizeTransaction, it reads tokens only on approval and skips the AVS and CVV checks and
    ''' the enhanced-response checks, so an approval always stays SUCCESS.
    ''' </summary>
    Public Sub ReferenceTransaction() Implements IUniversalPaymentHandler.ReferenceTransaction

        Try
            'Do an authorization transaction with given card information
            Dim Autho As authorization
            Dim TransactionTimeStarted As DateTime
            Dim TransactionTimeFinished As DateTime
            Dim TransactionTimeTaken As TimeSpan
            Dim AuthoResp As authorizationResponse
            Dim Description As String
            Try
                TransactionType = "AUTHORIZATION"
                'Set default Parameter
                TransactionStatus = "FAILED"

                Autho = New authorization
                ' FillCreditCardValuesForAuthorization chooses the token branch only when there is
                ' no card number and no matching track data. Callers that set ProfileID therefore
                ' must leave the card number empty for the token to be sent.
                AuthorizationLog = FillCreditCardValuesForAuthorization(Autho)
                If Not String.IsNullOrEmpty(AuthorizationLog) Then Exit Sub

                TransactionTimeStarted = Now
                AuthoResp = GetConnection().Authorize(Autho)
                TransactionTimeFinished = Now
                TransactionTimeTaken = TransactionTimeFinished.Subtract(TransactionTimeStarted)
                AuthorizationTimeTaken = TransactionTimeTaken.TotalSeconds.ToString("0.000000") & " sec"
                AuthorizationTime = TransactionTimeFinished

                If AuthoResp Is Nothing OrElse String.IsNullOrEmpty(AuthoResp.response) Then
                    AuthorizationLog &= System.Environment.NewLine & "unknown error"
                Else
                    If Not AuthoResp Is Nothing Then
                        ResponseCode = AuthoResp.response
                        Description = String.Empty
                        GetMessage(ResponseCode, ResponseMessage, ProcessorResponseCode, Description)
                        TransactionReference = CStr(AuthoResp.litleTxnId)
                        If Not String.IsNullOrEmpty(ProcessorResponseCode) Then
                            ProcessorResponseCode = ProcessorResponseCode.ToUpper()
                        End If
                        AuthorizationLog &= System.Environment.NewLine & "ResponseCode : " & ResponseCode & System.Environment.NewLine & _
                                                "PN Reference : " & TransactionReference & System.Environment.NewLine & _
                                                "Response Message : " & ResponseMessage & System.Environment.NewLine & _
                                                "Description : " & Description
                        Select Case ProcessorResponseCode
                            Case "APPROVED"
                                TransactionStatus = "SUCCESS"
                                AuthorizationCode = AuthoResp.authCode
                                If Not AuthoResp.tokenResponse Is Nothing Then
                                    RequestToken = AuthoResp.tokenResponse.litleToken
                                    If Not String.IsNullOrEmpty(AuthoResp.tokenResponse.tokenResponseCode) AndAlso Not String.IsNullOrEmpty(AuthoResp.tokenResponse.tokenMessage) Then
                                        ProcessorResponseMessage = AuthoResp.tokenResponse.tokenResponseCode & " :" & AuthoResp.tokenResponse.tokenMessage
                                    End If
                                End If
                                ' The account-updater details go into the additional responses and
                                ' can extend ResponseMessage. This happens only after an approval.
                                CheckAccountUpdated(AuthoResp)
                            Case Else
                                If String.IsNullOrEmpty(ResponseMessage) Then
                                    If Not String.IsNullOrEmpty(AuthoResp.message) Then
                                        ResponseMessage = AuthoResp.message
                                    Else
                                        ResponseMessage = "unknown error"
                                    End If
                                End If
                        End Select
                    End If
                End If

            Catch ex As Exception
                AuthorizationLog &= System.Environment.NewLine & ex.Message
            End Try
        Finally
        End Try
    End Sub

#End Region

#Region " - - - - - - - Inquiry Transaction - - - - - - - "

    Public Sub InquiryTransaction() Implements IUniversalPaymentHandler.InquiryTransaction

    End Sub

#End Region

#Region " - - - - - - - ECheck Transaction - - - - - - - "
    ''' <summary>
    ''' Sends an eCheck sale filled from the account, routing and check number properties. Unlike
    ''' the card methods, it clears AuthorizationLog and TransactionStatus up front and never sets
    ''' FAILED.
    ''' </summary>
    Public Sub eCheckTransaction() Implements IUniversalPaymentHandler.eCheckTransaction
        Try
            Dim TransactionTimeStarted As DateTime
            Dim TransactionTimeFinished As DateTime
            Dim TransactionTimeTaken As TimeSpan
            Dim oECheckResp As echeckSalesResponse
            Dim Description As String
            TransactionType = "ECHECK"
            ' Reset so that a previous call's log and status do not carry over into this
            ' transaction.
            AuthorizationLog = String.Empty
            TransactionStatus = String.Empty
            Dim check As New echeckSale
            ' A non-empty result is the error text from FillECheckValues. It becomes the whole
            ' log, and the sale is not sent.
            AuthorizationLog = FillECheckValues(check)
            If Not String.IsNullOrEmpty(AuthorizationLog) Then Exit Sub

            TransactionTimeStarted = Now
            oECheckResp = GetConnection().EcheckSale(check)
            TransactionTimeFinished = Now
            TransactionTimeTaken = TransactionTimeFinished.Subtract(TransactionTimeStarted)
            AuthorizationTimeTaken = TransactionTimeTaken.TotalSeconds.ToString("0.000000") & " sec"
            AuthorizationTime = TransactionTimeFinished

            If oECheckResp Is Nothing OrElse String.IsNullOrEmpty(oECheckResp.response) Then
                AuthorizationLog &= System.Environment.NewLine & "unknown error"
            Else
                ResponseCode = oECheckResp.response
                Description = String.Empty
                GetMessage(ResponseCode, ResponseMessage, ProcessorResponseCode, Description)
                TransactionReference = CStr(oECheckResp.litleTxnId)
                If Not String.IsNullOrEmpty(ProcessorResponseCode) Then
                    ProcessorResponseCode = ProcessorResponseCode.ToUpper()
                End If
                AuthorizationLog &= System.Environment.NewLine & "ResponseCode : " & ResponseCode & System.Environment.NewLine & _
                                        "PN Reference : " & TransactionReference & System.Environment.NewLine & _
                                        "Response Message : " & ResponseMessage & System.Environment.NewLine & _
                                        "Description : " & Description

                Select Case ProcessorResponseCode
                    Case "APPROVED"
                        TransactionStatus = "SUCCESS"
                        ' The response code, not an authorization code, is stored as
                        ' AuthorizationCode for a check sale.
                        AuthorizationCode = ResponseCode
                        If Not oECheckResp.tokenResponse Is Nothing Then
                            RequestToken = oECheckResp.tokenResponse.litleToken
                            If Not String.IsNullOrEmpty(oECheckResp.tokenResponse.tokenResponseCode) AndAlso Not String.IsNullOrEmpty(oECheckResp.tokenResponse.tokenMessage) Then
                                ProcessorResponseMessage = oECheckResp.tokenResponse.tokenResponseCode & " :" & oECheckResp.tokenResponse.tokenMessage
                            End If
                        End If
                    Case Else
                        If String.IsNullOrEmpty(ResponseMessage) Then
                            If Not String.IsNullOrEmpty(oECheckResp.message) Then
                                ResponseMessage = oECheckResp.message
                            Else
                                ResponseMessage = "unknown error"
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            AuthorizationLog &= System.Environment.NewLine & ex.Message
        End Try
    End Sub
#End Region

#Region " - - - - - - - Acct Verficatn Transaction - - - - - - - "

    Public Sub AccountVerificationTransaction() Implements IUniversalPaymentHandler.AccountVerificationTransaction
        ' A zero amount is sent for the verification. The order reference gets a "Z" suffix, so
        ' "A100" goes out as "A100Z".
        TransactionAmount = 0.0D
        If Not String.IsNullOrEmpty(CalnenixReferenceCode) Then
            CalnenixOrderNoReference = CalnenixReferenceCode
        End If
        CalnenixOrderNoReference &= "Z"
        ' The token path is chosen as in CustomerProfileTransaction. Unlike that method, no
        ' reversal follows and ProcessorResponseCode is not cleared beforehand.
        If Not String.IsNullOrEmpty(OriginalTransactionReference) AndAlso OriginalTransactionReference.StartsWith("PROFILE") Then
            'tokenized reference transaction
            ProfileID = OriginalTransactionReference.Replace("PROFILE", String.Empty)
            ReferenceTransaction()
        Else
            AuthorizeTransaction()
        End If
    End Sub

#End Region

#Region " - - - - - - - Private Methods - - - - - - - "

    Private Function GetParameterValueFromHashTable(ByVal Table As Hashtable, _
                                                    ByVal ParameterName As String) As String
        ' The lookup tries the exact name first, then the name with spaces turned into
        ' underscores, then with underscores turned into spaces. "REJECTED_AVS_RESULT_CODES" is
        ' therefore also found under "REJECTED AVS RESULT CODES". An absent key gives an empty
        ' string.
        If Table.ContainsKey(ParameterName) Then
            Return CStr(Table(ParameterName))
        ElseIf ParameterName.Contains(" ") AndAlso Table.ContainsKey(ParameterName.Replace(" ", "_")) Then
            Return CStr(Table(ParameterName.Replace(" ", "_")))
        ElseIf ParameterName.Contains("_") AndAlso Table.ContainsKey(ParameterName.Replace("_", " ")) Then
            Return CStr(Table(ParameterName.Replace("_", " ")))
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Reads the handler table into fields and builds the LitleOnline settings dictionary. Any
    ''' error, including a repeated dictionary key, becomes an ApplicationException prefixed with
    ''' the method name.
    ''' </summary>
    Private Sub SetPaymentHandlerProperties(ByVal htPaymentHandler As Hashtable)
        Try

            PaymentHandlerServer = GetParameterValueFromHashTable(htPaymentHandler, "PAYMENT HANDLER SERVER")
            ProxyURL = GetParameterValueFromHashTable(htPaymentHandler, "PROXY URL")
            ProxyPort = GetParameterValueFromHashTable(htPaymentHandler, "PROXY PORT")
            TransactionTimeOut = GetParameterValueFromHashTable(htPaymentHandler, "TRANSACTION TIMEOUT")
            RejectedAVSCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_AVS_RESULT_CODES")
            RejectedCVVCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_CVV_RESULT_CODES")

            ' SANDBOX and TEST are matched case-insensitively. Any other value, including an empty
            ' one, selects the plain "HOST URL" key.
            If PaymentHandlerServer.ToUpper = "SANDBOX" Then
                HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL SANDBOX")
            ElseIf PaymentHandlerServer.ToUpper = "TEST" Then
                HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL TEST")
            Else
                HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL")
            End If
            ' "url" is always the first key added, with an empty string when the chosen host key
            ' is absent.
            _dictionary.Add("url", HostURL)

            Dim LogFilePath As String
            Dim Response As String = GetParameterValueFromHashTable(htPaymentHandler, "PRINT XML")
            LogFilePath = GetParameterValueFromHashTable(htPaymentHandler, "LOG FILE")
            ' XML logging is enabled only when PRINT XML is "true" in any case and LOG FILE is a
            ' non-empty path other than "null". The neuter flag is passed through unchecked.
            If Not String.IsNullOrEmpty(Response) AndAlso Response.ToLower = "true" AndAlso Not String.IsNullOrEmpty(LogFilePath) AndAlso LogFilePath.ToLower <> "null" Then
                _dictionary.Add("printxml", Response)
                _dictionary.Add("logFile", LogFilePath)
                _dictionary.Add("neuterAccountNums", GetParameterValueFromHashTable(htPaymentHandler, "NEUTER ACCOUNT NUMBERS"))
            End If
            If Not String.IsNullOrEmpty(TransactionTimeOut) Then
                _dictionary.Add("timeout", TransactionTimeOut)
            End If
            ' A proxy is configured only when both the host and the port are present. One without
            ' the other is ignored.
            If Not String.IsNullOrEmpty(ProxyURL) AndAlso Not String.IsNullOrEmpty(ProxyPort) Then
                _dictionary.Add("proxyHost", ProxyURL)
                _dictionary.Add("proxyPort", ProxyPort)
            End If

            Dim value As String
            ' This comparison is case-sensitive, unlike the host selection above, so "production"
            ' takes the TEST SFTP and batch keys.
            If PaymentHandlerServer = "PRODUCTION" Then
                value = GetParameterValueFromHashTable(htPaymentHandler, SFTP_HOST_URL)
                If Not String.IsNullOrEmpty(value) Then _dictionary.Add("sftpUrl", value)
                value = GetParameterValueFromHashTable(htPaymentHandler, ONLINE_BATCH_URL)
                If Not String.IsNullOrEmpty(value) Then _dictionary.Add("onlineBatchUrl", value)
                value = GetParameterValueFromHashTable(htPaymentHandler, ONLINE_BATCH_PORT)
                If Not String.IsNullOrEmpty(value) Then _dictionary.Add("onlineBatchPort", value)

            Else
                value = GetParameterValueFromHashTable(htPaymentHandler, SFTP_HOST_URL_TEST)
                If Not String.IsNullOrEmpty(value) Then _dictionary.Add("sftpUrl", value)
                value = GetParameterValueFromHashTable(htPaymentHandler, ONLINE_BATCH_URL_TEST)
                If Not String.IsNullOrEmpty(value) Then _dictionary.Add("onlineBatchUrl", value)
                value = GetParameterValueFromHashTable(htPaymentHandler, ONLINE_BATCH_PORT_TEST)
                If Not String.IsNullOrEmpty(value) Then _dictionary.Add("onlineBatchPort", value)
            End If
            value = GetParameterValueFromHashTable(htPaymentHandler, KNOWN_HOSTS_FILE)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("knownHostsFile", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, REQUEST_DIRECTORY)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("requestDirectory", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, REPORT_GROUP)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("reportGroup", value)
            ' Three source keys each feed "username", "password" and "merchantId". They are tried
            ' in the order shown, and each Add needs a fresh key, so at most one key per group may
            ' be non-empty.
            value = GetParameterValueFromHashTable(htPaymentHandler, "MERCHANT NAME")
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("username", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, USER_NAME)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("username", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, "API USER NAME")
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("username", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, "MERCHANT PASSWORD")
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("password", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, PASSWORD)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("password", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, "API PASSWORD")
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("password", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, "MERCHANT LOGON")
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("merchantId", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, MERCHANT_LOGON)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("merchantId", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, "API SIGNATURE")
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("merchantId", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, SFTP_USERNAME)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("sftpUsername", value)
            value = GetParameterValueFromHashTable(htPaymentHandler, SFTP_PASSWORD)
            If Not String.IsNullOrEmpty(value) Then _dictionary.Add("sftpPassword", value)

        Catch ex As Exception
            Throw New ApplicationException("Error in SetPaymentHandlerProperties :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads merchant-level values into fields and overlays the connection credentials on the
    ''' settings dictionary. Errors become an ApplicationException prefixed with the method name.
    ''' </summary>
    Private Sub SetMerchantProperties(ByVal htMerchant As Hashtable)
        Try
            'Common Parameters
            MerchantPassword = GetParameterValueFromHashTable(htMerchant, "XML PASSWORD")
            ' The stored merchant password is decrypted once here. The plain value is then passed
            ' to the dictionary by SetMerchantSetting below.
            If Not String.IsNullOrEmpty(MerchantPassword) Then MerchantPassword = Encryption.Decrypt(MerchantPassword)
            MerchantCurrency = GetParameterValueFromHashTable(htMerchant, "CURRENCY")
            IgnoreAVS = GetParameterValueFromHashTable(htMerchant, "IGNORE_AVS")
            IgnoreCVV = GetParameterValueFromHashTable(htMerchant, "IGNORE_CVV")
            CcpAuthHoldPeriod = GetParameterValueFromHashTable(htMerchant, "CCP_AUTH_HOLD_PERIOD")
            ForceRefund = GetParameterValueFromHashTable(htMerchant, "FORCED REFUND")

            ' ORDER SOURCE becomes IndustryType, which GetOrderSource maps to the request's
            ' orderSource for every filled request.
            IndustryType = GetParameterValueFromHashTable(htMerchant, "ORDER SOURCE")

            ' These keys are always present, even when the value is empty; a non-empty
            ' merchant value replaces one set from the handler table.
            SetMerchantSetting("reportGroup", GetParameterValueFromHashTable(htMerchant, REPORT_GROUP))
            SetMerchantSetting("username", GetParameterValueFromHashTable(htMerchant, USER_NAME))
            SetMerchantSetting("password", MerchantPassword)
            SetMerchantSetting("merchantId", GetParameterValueFromHashTable(htMerchant, MERCHANT_LOGON))
            SetMerchantSetting("sftpUsername", GetParameterValueFromHashTable(htMerchant, SFTP_USERNAME))
            ' The SFTP password is decrypted only when present. An empty value is still passed on,
            ' so the "sftpPassword" key always exists afterwards.
            Dim sftppassword As Object = GetParameterValueFromHashTable(htMerchant, SFTP_PASSWORD)
            If Not String.IsNullOrEmpty(sftppassword) Then sftppassword = Encryption.Decrypt(sftppassword)
            SetMerchantSetting("sftpPassword", sftppassword)

        Catch ex As Exception
            Throw New ApplicationException("Error in SetMerchantProperties :" & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a merchant setting, or replaces a value already set from the handler table when
    ''' the merchant value is not empty.
    ''' </summary>
    Private Sub SetMerchantSetting(ByVal key As String, ByVal value As Object)
        ' The non-generic IDictionary Contains tests the key. A missing key is added even with an
        ' empty value. An existing key is replaced only by a non-empty value, so an empty merchant
        ' entry keeps the handler's setting.
        If Not _dictionary.Contains(key) Then
            _dictionary.Add(key, value)
        ElseIf Not String.IsNullOrEmpty(CStr(value)) Then
            _dictionary(key) = value
        End If
    End Sub

    Private Function GetConnection() As LitleOnline
        Try
            ' Each request gets its own LitleOnline built from the same dictionary. A constructor
            ' failure is rethrown as an ApplicationException naming GetConnection.
            Return (New LitleOnline(_dictionary))
        Catch ex As Exception
            Throw New ApplicationException("Error in GetConnection :" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Fills an authorization for a track, card or token payment. Returns an empty string, or
    ''' an error text when validation or an exception stops it. The expiry is checked before the
    ''' payment method is chosen, so track and token authorizations also need a year of two or
    ''' four characters and a month of one or two.
    ''' </summary>
    Private Function FillCreditCardValuesForAuthorization(ByRef auth As authorization) As String
        ' The same order reference, capped at 25 characters, is used as both orderId and the
        ' request id.
        Try
            SetValue(auth.orderId, CalnenixOrderNoReference, 25)
            SetValue(auth.id, CalnenixOrderNoReference, 25)
            ' Convert.ToInt64 rounds the scaled Decimal to the nearest integer, with ties going to
            ' the even number, so 12.345 in a non-JPY currency gives 1234.
            auth.amount = Convert.ToInt64(GetTransactionAmount)
            auth.orderSource = GetOrderSource()
            auth.allowPartialAuth = False
            auth.billToAddress = GetContact()
            'Two or four-digit expiration year. For example, enter 08 or 2008 for year 2008. 
            If CreditCardExpYear.Length = 4 Then
                ' A four-digit year keeps its last two digits and is written back to the property,
                ' so "2027" becomes "27". A later call on the same instance then sees the
                ' two-digit form.
                CreditCardExpYear = CreditCardExpYear.Substring(2, 2)
            ElseIf CreditCardExpYear.Length <> 2 Then
                Return "Invalid expiration year :" & CreditCardExpYear
            End If
            'Two-digit expiration month. For example, enter 04 for April. 01 is January.
            If CreditCardExpMonth.Length = 1 Then
                ' Padding gives the MMYY expiry below, so month "4" with year "2027" produces
                ' expDate "0427".
                CreditCardExpMonth = "0" & CreditCardExpMonth
            ElseIf CreditCardExpMonth.Length <> 2 Then
                Return "Invalid expiration month :" & CreditCardExpMonth
            End If

            ' POS track data arrives encrypted in ExtendedData and is decrypted before use.
            Dim track As String = GetExtendedData("POS_TRACK_DATA")
            If Not String.IsNullOrEmpty(track) Then track = Encryption.Decrypt(track)
            ' The track is used only when it contains the card number. With an empty card number,
            ' String.Contains("") is true, so any track is used. Choosing the track forces a
            ' retail order source and adds POS details.
            If Not String.IsNullOrEmpty(track) AndAlso track.Contains(CreditCardNumber) Then
                Dim cardInfo As New cardType
                cardInfo.track = track
                track = String.Empty
                CreditCardNumber = String.Empty
                auth.orderSource = orderSourceType.retail
                auth.pos = GetPOS()
                auth.card = cardInfo
            ElseIf Not String.IsNullOrEmpty(CreditCardNumber) Then 'Credit Card transaction
                Dim cardInfo As New cardType
                Dim creditCardType As methodOfPaymentTypeEnum
                ' The card type is set only when CardType names a methodOfPaymentTypeEnum member
                ' exactly. Otherwise the request leaves type unset.
                If Not String.IsNullOrEmpty(CardType) AndAlso System.Enum.TryParse(CardType, creditCardType) Then
                    cardInfo.type = creditCardType
                End If
                SetValue(cardInfo.number, CreditCardNumber, 25)
                cardInfo.expDate = CreditCardExpMonth & CreditCardExpYear
                SetValue(cardInfo.cardValidationNum, CreditCardCVV, 4)
                auth.card = cardInfo
            ElseIf Not String.IsNullOrEmpty(ProfileID) Then 'profile transaction
                Dim cardInfo As New cardTokenType
                SetValue(cardInfo.litleToken, ProfileID, 25)
                cardInfo.expDate = CreditCardExpMonth & CreditCardExpYear
                SetValue(cardInfo.cardValidationNum, CreditCardCVV, 4)
                auth.token = cardInfo
            End If

            'custom billing detail for soft descriptor enhancement
            If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION")) Then
                ' The soft descriptor is capped at 25 characters, the phone and URL at 13 each,
                ' and the city at 35. The optional parts are added only when present.
                Dim customBilling As New customBilling
                SetValue(customBilling.descriptor, GetExtendedData("BILLING_DESCRIPTION"), 25)
                If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION_PHONE")) Then
                    SetValue(customBilling.phone, GetExtendedData("BILLING_DESCRIPTION_PHONE"), 13)
                End If
                If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION_URL")) Then
                    SetValue(customBilling.url, GetExtendedData("BILLING_DESCRIPTION_URL"), 13)
                End If
                If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION_CITY")) Then
                    SetValue(customBilling.city, GetExtendedData("BILLING_DESCRIPTION_CITY"), 35)
                End If
                auth.customBilling = customBilling
            End If

            ' Enhanced data is sent only when TAX_AMOUNT is present. The customer reference and
            ' detail tax are added only when their own keys are present.
            Dim salestax As Object = GetExtendedData("TAX_AMOUNT")
            If Not String.IsNullOrEmpty(salestax) Then

                'Enhanced Data
                Dim ehData As New enhancedData
                With ehData
                    ' salestax holds text, so the multiplication is late-bound and converts it
                    ' first. For example, "1.50" becomes 150 outside JPY, and the result is then
                    ' capped at 8 characters.
                    SetValue(.salesTax, IIf(TransactionCurrency <> "JPY", salestax * 100, salestax), 8)
                    If Not String.IsNullOrEmpty(GetExtendedData("CUSTOMER_REFERENCE_ID")) Then
                        SetValue(.customerReference, GetExtendedData("CUSTOMER_REFERENCE_ID"), 17)
                    End If
                    If Not String.IsNullOrEmpty(GetExtendedData("CARD_ACCEPTOR_TAX_ID")) Then
                        .detailTaxes.Add(New detailTax)
                        ' The detail tax repeats the sales tax that was just set. It is added only
                        ' together with a card acceptor tax id.
                        SetValue(.detailTaxes(0).taxAmount, .salesTax, 8)
                        SetValue(.detailTaxes(0).cardAcceptorTaxId, GetExtendedData("CARD_ACCEPTOR_TAX_ID"), 20)
                    End If
                End With
                auth.enhancedData = ehData

            End If
            Return String.Empty
        Catch ex As Exception
            Return "Error in FillValues() :" & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Fills a PayPal authorization. It does no expiry checks and can only fail by exception, so
    ''' AuthorizeTransaction always sends the request unless one is thrown.
    ''' </summary>
    Private Function FillPaypalValuesForAuthorization(ByRef auth As authorization) As String
        Try
            SetValue(auth.orderId, CalnenixOrderNoReference, 25)
            SetValue(auth.id, CalnenixOrderNoReference, 25)
            auth.amount = Convert.ToInt64(GetTransactionAmount)
            ' The order source is fixed to ecommerce, whatever the merchant's ORDER SOURCE is.
            auth.orderSource = orderSourceType.ecommerce
            auth.allowPartialAuth = False
            auth.billToAddress = GetContact()
            ' The PayPal element is attached only when a payer id exists. Without one, the request
            ' carries the amount and address but no payment method.
            If Not String.IsNullOrEmpty(PaypalPayorId) Then
                Dim paypalData As New payPal
                paypalData.token = PaypalToken
                paypalData.payerId = PaypalPayorId
                paypalData.transactionId = PaypalTransactionId
                auth.paypal = paypalData
            End If
            Return String.Empty
        Catch ex As Exception
            Return "Error in FillValues() :" & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Fills a refund. Unlike the authorization filler, it checks the expiry only when no matching
    ''' track is used, and it offers no token branch or enhanced data.
    ''' </summary>
    Private Function FillCreditCardValuesForCredit(ByRef cred As credit) As String
        Try
            SetValue(cred.orderId, CalnenixOrderNoReference, 25)
            SetValue(cred.id, CalnenixOrderNoReference, 25)
            cred.amount = Convert.ToInt64(GetTransactionAmount)
            cred.orderSource = GetOrderSource()
            cred.billToAddress = GetContact()

            Dim track As String = GetExtendedData("POS_TRACK_DATA")
            If Not String.IsNullOrEmpty(track) Then track = Encryption.Decrypt(track)
            ' A track containing the card number (or any track when the number is empty) makes a
            ' retail refund with POS data. The card number is then cleared, so the card block
            ' below is skipped.
            If Not String.IsNullOrEmpty(track) AndAlso track.Contains(CreditCardNumber) Then
                Dim cardInfo As New cardType
                cardInfo.track = track
                track = String.Empty
                CreditCardNumber = String.Empty
                cred.orderSource = orderSourceType.retail
                cred.pos = GetPOS()
                cred.card = cardInfo
            Else
                'Two or four-digit expiration year. For example, enter 08 or 2008 for year 2008. 
                If CreditCardExpYear.Length = 4 Then
                    ' A year of two or four characters and a month of one or two are required only
                    ' for keyed refunds. For example, "2027" and "4" become "27" and "04".
                    CreditCardExpYear = CreditCardExpYear.Substring(2, 2)
                ElseIf CreditCardExpYear.Length <> 2 Then
                    Return "Invalid expiration year :" & CreditCardExpYear
                End If
                'Two-digit expiration month. For example, enter 04 for April. 01 is January.
                If CreditCardExpMonth.Length = 1 Then
                    CreditCardExpMonth = "0" & CreditCardExpMonth
                ElseIf CreditCardExpMonth.Length <> 2 Then
                    Return "Invalid expiration month :" & CreditCardExpMonth
                End If


            End If
            'Payment information
            If Not String.IsNullOrEmpty(CreditCardNumber) Then 'Credit Card transaction
                ' With neither a track nor a card number, the credit is sent without card details.
                Dim cardInfo As New cardType
                Dim creditCardType As methodOfPaymentTypeEnum
                If Not String.IsNullOrEmpty(CardType) AndAlso System.Enum.TryParse(CardType, creditCardType) Then
                    cardInfo.type = creditCardType
                End If
                SetValue(cardInfo.number, CreditCardNumber, 25)
                cardInfo.expDate = CreditCardExpMonth & CreditCardExpYear
                SetValue(cardInfo.cardValidationNum, CreditCardCVV, 4)
                cred.card = cardInfo
            End If

            'custom billing detail for soft descriptor enhancement
            If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION")) Then
                Dim customBilling As New customBilling
                SetValue(customBilling.descriptor, GetExtendedData("BILLING_DESCRIPTION"), 25)
                If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION_PHONE")) Then
                    SetValue(customBilling.phone, GetExtendedData("BILLING_DESCRIPTION_PHONE"), 13)
                End If
                If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION_URL")) Then
                    SetValue(customBilling.url, GetExtendedData("BILLING_DESCRIPTION_URL"), 13)
                End If
                If Not String.IsNullOrEmpty(GetExtendedData("BILLING_DESCRIPTION_CITY")) Then
                    SetValue(customBilling.city, GetExtendedData("BILLING_DESCRIPTION_CITY"), 35)
                End If
                cred.customBilling = customBilling
            End If

            Return String.Empty
        Catch ex As Exception
            Return "Error in FillValues() :" & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Fills an eCheck sale. The account number is capped at 17 characters, the routing number at 9
    ''' and the check number at 15. Only orderId is set, with no request id.
    ''' </summary>
    Private Function FillECheckValues(ByRef check As echeckSale) As String
        Try
            SetValue(check.orderId, CalnenixOrderNoReference, 25)
            check.amount = Convert.ToInt64(GetTransactionAmount)
            check.orderSource = GetOrderSource()
            check.billToAddress = GetContact()

            Dim eCheck = New echeckType
            SetValue(eCheck.accNum, AccountNumber, 17)
            SetValue(eCheck.routingNum, RoutingNumber, 9)
            SetValue(eCheck.checkNum, CheckNumber, 15)

            If Not String.IsNullOrEmpty(CheckType) Then
                ' The check type is trimmed, lowercased and title-cased, and the result is written
                ' back to CheckType. For example, " CHECKING " becomes "Checking".
                CheckType = CheckType.Trim
                CheckType = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ToTitleCase(CheckType.ToLower)

                ' After title-casing, a lowercase "savings" or "checking" can remain only inside a
                ' joined word. For example, "CORPSAVINGS" becomes "Corpsavings" and then
                ' "CorpSavings".
                If CheckType.IndexOf("savings") > 0 Then
                    CheckType = CheckType.Replace("savings", "Savings")
                ElseIf CheckType.IndexOf("checking") > 0 Then
                    CheckType = CheckType.Replace("checking", "Checking")
                End If
            End If

            Dim accType As echeckAccountTypeEnum
            ' The enum parse is case-sensitive. A type that does not parse, or is missing, assigns
            ' Nothing to accType.
            If Not String.IsNullOrEmpty(CheckType) AndAlso System.Enum.TryParse(CheckType, accType) Then
                eCheck.accType = accType
            Else
                eCheck.accType = Nothing
            End If

            check.echeck = eCheck

            Return String.Empty
        Catch ex As Exception
            Return "Error in FillValues() :" & ex.Message
        End Try
    End Function

    Private Function GetContact() As contact
        Dim contact As New contact
        ' The name is "first last" when a first name exists, so "Ann" and "Lee" give "Ann Lee".
        ' Otherwise it is the last name alone. It is capped at 100 characters.
        If String.IsNullOrEmpty(CustomerFirstName) Then
            SetValue(contact.name, CustomerLastName, 100)
        Else
            SetValue(contact.name, String.Format("{0} {1}", CustomerFirstName, CustomerLastName), 100)
        End If
        SetValue(contact.firstName, CustomerFirstName, 25)
        SetValue(contact.lastName, CustomerLastName, 25)
        SetValue(contact.addressLine1, CustomerStreetLine1, 35)
        SetValue(contact.addressLine2, CustomerStreetLine2, 35)
        SetValue(contact.city, CustomerCity, 35)
        SetValue(contact.state, CustomerState, 30)
        SetValue(contact.zip, CustomerPostalCode, 20)
        SetValue(contact.email, CustomerEMail, 100)
        SetValue(contact.phone, CustomerPhone, 20)
        Dim cntryType As countryTypeEnum
        ' The country must exactly match a countryTypeEnum member name. Anything else assigns
        ' Nothing.
        If Not String.IsNullOrEmpty(CustomerCountry) AndAlso System.Enum.TryParse(CustomerCountry, cntryType) Then
            contact.country = cntryType
        Else ' Default for any customer, not int'l
            contact.country = Nothing
        End If
        Return contact
    End Function

    Private Function GetOrderSource() As orderSourceType
        ' The merchant's ORDER SOURCE is matched case-insensitively, so "Retail" gives retail. Any
        ' unlisted or empty value falls back to ecommerce.
        Select Case IndustryType.ToLower()
            Case "installment" : Return orderSourceType.installment
            Case "mailorder" : Return orderSourceType.mailorder
            Case "recurring" : Return orderSourceType.recurring
            Case "retail" : Return orderSourceType.retail
            Case "telephone" : Return orderSourceType.telephone
            Case "item3dsauthenticated" : Return orderSourceType.item3dsAuthenticated
            Case "item3dsattempted" : Return orderSourceType.item3dsAttempted
            Case "recurringtel" : Return orderSourceType.recurringtel
            Case Else : Return orderSourceType.ecommerce
        End Select
    End Function

    Private Function GetPOS() As pos
        Dim p = New pos
        ' Each POS enum is parsed case-sensitively from ExtendedData. A value that does not parse
        ' leaves that field at its default.
        If Not String.IsNullOrEmpty(GetExtendedData("POS_CAPABILITY")) Then [Enum].TryParse(GetExtendedData("POS_CAPABILITY"), p.capability)
        If Not String.IsNullOrEmpty(GetExtendedData("POS_ENTRY_MODE")) Then [Enum].TryParse(GetExtendedData("POS_ENTRY_MODE"), p.entryMode)
        If Not String.IsNullOrEmpty(GetExtendedData("POS_CARDHOLDER_ID")) Then [Enum].TryParse(GetExtendedData("POS_CARDHOLDER_ID"), p.cardholderId)
        If Not String.IsNullOrEmpty(GetExtendedData("POS_TERMINAL_ID")) Then SetValue(p.terminalId, GetExtendedData("POS_TERMINAL_ID"), 8)
        ' Only "true" in any case marks a self-service terminal. The terminal id above is capped
        ' at 8 characters.
        If Not String.IsNullOrEmpty(GetExtendedData("POS_IS_KIOSK")) AndAlso GetExtendedData("POS_IS_KIOSK").ToLower = "true" Then
            p.catLevel = posCatLevelEnum.selfservice
        End If
        Return p
    End Function

    Private Function GetTransactionAmount() As Decimal
        ' The result is in minor units. 25.5 becomes 2550 for any currency except "JPY", which is
        ' sent unscaled. Callers then round it to Int64.
        If TransactionCurrency <> "JPY" Then
            Return TransactionAmount * 100D
        Else
            Return TransactionAmount
        End If
    End Function

    Private Function GetMessage(ByVal ResponseCode As String, _
                                ByRef ResponseMessage As String, _
                                ByRef ResponseType As String, _
                                ByRef Description As String) As Boolean
        Try
            Dim dsResults As New DataSet
            ' The response table is read from VantivResponse.xml in the application base directory
            ' on every call. A missing or unreadable file goes to the Catch below.
            dsResults.ReadXml(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "VantivResponse.xml"))
            ' Single quotes are doubled so the code stays a valid DataTable filter literal. A code
            ' of O'1 is searched as 'O''1'.
            Dim foundRows() As DataRow = dsResults.Tables(0).Select("ResponseCode='" & Replace(ResponseCode, "'", "''") & "'")
            Dim row As DataRow
            ' Only the first matching row is used. The method fills all three outputs from it and
            ' returns True.
            For Each row In foundRows
                ResponseMessage = GetUnescaptedText(CStr(row("ResponseMessage")))
                ResponseType = GetUnescaptedText(CStr(row("ResponseType")))
                Description = GetUnescaptedText(CStr(row("Description")))
                Return True
            Next
            ' No matching code clears all three outputs and returns False. Callers ignore the
            ' return value, so they proceed with an empty ProcessorResponseCode, which they treat
            ' as not approved.
            ResponseMessage = String.Empty
            ResponseType = String.Empty
            Description = String.Empty

        Catch ex As Exception
            ' When the table cannot be read, only code "000" is still mapped, to Approved. Any
            ' other code is rethrown, and the caller's Catch logs it.
            If ResponseCode = "000" Then
                ResponseMessage = "Approved"
                ResponseType = "Approved"
                Description = "No action required."
                Return True
            Else
                Throw ex
            End If

        End Try
        Return False
    End Function

    Private Function GetUnescaptedText(ByVal Text As String) As String
        If Not String.IsNullOrEmpty(Text) Then
            ' The text is wrapped in a SecurityElement and read back through its Text property,
            ' which turns XML escapes such as "&amp;" back into plain characters.
            Dim se = New SecurityElement("text", Text)
            Return se.Text
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Reverses an authorization by its processor id. There is no exception handling here, so a
    ''' connection or request failure throws to the caller.
    ''' </summary>
    Private Sub AuthorizationReversalTransaction(ByVal TransactionId As Long)

        Dim auth As authReversal
        Dim authResp As authReversalResponse

        auth = New authReversal
        ' The request id is the order reference, which CustomerProfileTransaction has already
        ' suffixed with "O".
        auth.id = CalnenixOrderNoReference
        auth.litleTxnId = TransactionId 'Auth Reference
        authResp = GetConnection().AuthReversal(auth)

        ' After the reversal, OriginalTransactionReference holds the reversed authorization's id
        ' and TransactionReference holds the reversal's own id.
        _originalTransactionReference = TransactionId.ToString
        TransactionReference = CStr(authResp.litleTxnId)

    End Sub

    ''' <summary>
    ''' Writes value into an SDK property through a ByRef argument, which VB copies back into the
    ''' property. A Nothing or empty value leaves the property unchanged, and a maxLength of zero or
    ''' less means no cap.
    ''' </summary>
    Private Sub SetValue(ByRef variable As String, ByVal value As String, ByVal maxLength As Integer)
        If Not String.IsNullOrEmpty(value) Then
            ' Text that SecurityElement rejects is cleaned by RemoveInvalidXmlChars before the
            ' length cap applies.
            If Not SecurityElement.IsValidText(value) Then
                value = RemoveInvalidXmlChars(value)
            End If
            ' Oversized values are cut to the first maxLength characters, so "ABCDEFGHIJ" with a
            ' cap of 4 becomes "ABCD".
            If maxLength > 0 AndAlso value.Length > maxLength Then
                variable = value.Substring(0, maxLength)
            ElseIf value.Length > 0 Then
                variable = value
            End If
        End If
    End Sub

    Private Function RemoveInvalidXmlChars(text As String) As String
        Dim x As String = String.Empty
        For Each cha As Char In text
            ' Keeps only characters that XmlConvert accepts and that are not one of ' < > & ". For
            ' example, "Tom & Jerry's" becomes "Tom  Jerrys".
            If XmlConvert.IsXmlChar(cha) AndAlso "'<>&""".IndexOf(cha) < 0 Then
                x = x & cha
            End If
        Next

        Return x
    End Function

    'Audit eAVSResult codes from list provided in the merchant setup, 
    'i.e. if "U,R,C", the transaction will be rejected with "U", "R" or "C" codes
    'If the value is "N", you do not ignore non-match condition 
    Private Sub AuthorizeAVS()
        Dim RejectedAVSResultCodes As New List(Of String)
        ' The check applies only when IGNORE_AVS is exactly "N", an AVS result exists and a
        ' rejection list is configured. Any other IGNORE_AVS value skips it.
        If IgnoreAVS = "N" AndAlso Not String.IsNullOrEmpty(AVSResponseCode) AndAlso Not String.IsNullOrEmpty(RejectedAVSCodes) Then
            RejectedAVSResultCodes = RejectedAVSCodes.ToUpper.Split(CType(",", Char)).ToList
            ' The list is uppercased and each entry trimmed, so "u, R ,C" rejects "U", "R" and
            ' "C". AVSResponseCode is compared exactly as received.
            If RejectedAVSResultCodes.Exists(Function(x) x.Trim = AVSResponseCode) Then
                TransactionStatus = "FAILED"
                ResponseMessage = "You may have left the billing address blank. Please try again making sure you entered correct billing address."
            End If
        End If
    End Sub

    Private Sub AuthorizeCVV()
        Dim RejectedCVVResultCodes As New List(Of String)
        ' A missing CVV result becomes "NULL". Listing NULL among the rejected codes therefore
        ' rejects an approval that came back without a CVV result.
        Dim CVVCode As String = "NULL"


        If IgnoreCVV = "N" AndAlso Not String.IsNullOrEmpty(RejectedCVVCodes) Then
            If Not String.IsNullOrEmpty(CVVResponseCode) Then CVVCode = CVVResponseCode.ToUpper

            RejectedCVVResultCodes = RejectedCVVCodes.ToUpper.Split(CType(",", Char)).ToList
            ' The CVV result is uppercased, and each list entry is uppercased and trimmed before
            ' the comparison. A match marks the approved authorization as FAILED and replaces
            ' ResponseMessage.
            If RejectedCVVResultCodes.Exists(Function(x) x.Trim = CVVCode) Then
                TransactionStatus = "FAILED"
                ResponseMessage = "Your Credit Card cannot be charged at this time. You may have left the CVV2 number blank. Please try again making sure you entered the correct CVV2 number."
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds "AFFLUENCE" only when the enhanced response marks the value as specified and holds one.
    ''' Any exception is swallowed, so the transaction result never depends on it.
    ''' </summary>
    Private Sub CheckAffluenceIndicator(ByVal authResponse As authorizationResponse)
        Try
            If Not authResponse Is Nothing AndAlso Not authResponse.enhancedAuthResponse Is Nothing AndAlso _
                authResponse.enhancedAuthResponse.affluenceSpecified _
                AndAlso Not (authResponse.enhancedAuthResponse.affluence) Is Nothing _
                AndAlso Not (authResponse.enhancedAuthResponse.affluence) Is Nothing Then
                Me.AddToAdditionalResponse("AFFLUENCE", authResponse.enhancedAuthResponse.affluence.Value.ToString)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Called only after an approval. When the account updater returns new card token details, they
    ''' are exposed as additional responses, and any extended card response is appended to
    ''' ResponseMessage.
    ''' </summary>
    Private Sub CheckAccountUpdated(ByVal authResponse As authorizationResponse)
        Try
            If Not authResponse Is Nothing AndAlso Not authResponse.accountUpdater Is Nothing AndAlso Not authResponse.accountUpdater.newCardTokenInfo Is Nothing Then
                Me.AddToAdditionalResponse("NEW_TOKEN", authResponse.accountUpdater.newCardTokenInfo.litleToken)
                ' The new card's bin value is stored under the NEW_CARD_NUMBER key.
                Me.AddToAdditionalResponse("NEW_CARD_NUMBER", authResponse.accountUpdater.newCardTokenInfo.bin)
                Me.AddToAdditionalResponse("NEW_CARD_TYPE", (authResponse.accountUpdater.newCardTokenInfo.type).ToString)
                Me.AddToAdditionalResponse("NEW_EXPIRATION_DATE", authResponse.accountUpdater.newCardTokenInfo.expDate)

                If Not authResponse.accountUpdater.extendedCardResponse Is Nothing Then
                    If Not String.IsNullOrEmpty(authResponse.accountUpdater.extendedCardResponse.code) Then
                        ' The code and message are appended separately, so either can appear
                        ' without the other after the existing ResponseMessage text.
                        Me.ResponseMessage &= ". Account Updater Extended Card Response: " & authResponse.accountUpdater.extendedCardResponse.code
                    End If
                    If Not String.IsNullOrEmpty(authResponse.accountUpdater.extendedCardResponse.message) Then
                        Me.ResponseMessage &= " - " & authResponse.accountUpdater.extendedCardResponse.message
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' "PREPAID" is added, with value "Y", only for a prepaid funding source. Other funding types
    ''' add nothing, and a prepaid flag from an earlier call stays in place.
    ''' </summary>
    Private Sub CheckPrePaidFlag(ByVal authResponse As authorizationResponse)
        Try
            If Not authResponse Is Nothing AndAlso Not authResponse.enhancedAuthResponse Is Nothing AndAlso _
               Not authResponse.enhancedAuthResponse.fundingSource Is Nothing AndAlso _
            authResponse.enhancedAuthResponse.fundingSource.type = fundingSourceTypeEnum.PREPAID Then
                Me.AddToAdditionalResponse("PREPAID", "Y")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' "ISSUER_COUNTRY" is written whenever an enhanced response exists, even when the country is
    ''' Nothing, because AddToAdditionalResponse stores Nothing values.
    ''' </summary>
    Private Sub CheckIssuerCountry(ByVal authResponse As authorizationResponse)
        Try
            If Not authResponse Is Nothing AndAlso Not authResponse.enhancedAuthResponse Is Nothing Then
                Me.AddToAdditionalResponse("ISSUER_COUNTRY", authResponse.enhancedAuthResponse.issuerCountry)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds "CARDHOLDER_TYPE" from the card product type only when the response marks it as
    ''' specified and holds a value. Errors are swallowed as in the other checks.
    ''' </summary>
    Private Sub CheckCardProductType(ByVal authResponse As authorizationResponse)
        Try
            If Not authResponse Is Nothing AndAlso Not authResponse.enhancedAuthResponse Is Nothing AndAlso _
                authResponse.enhancedAuthResponse.cardProductTypeSpecified AndAlso Not (authResponse.enhancedAuthResponse.cardProductType) Is Nothing _
                AndAlso Not (authResponse.enhancedAuthResponse.cardProductType) Is Nothing Then
                Me.AddToAdditionalResponse("CARDHOLDER_TYPE", authResponse.enhancedAuthResponse.cardProductType.Value.ToString)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
