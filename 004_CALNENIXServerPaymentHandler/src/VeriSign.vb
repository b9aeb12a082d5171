' Wraps the Payflow SDK behind IUniversalPaymentHandler. A caller builds an instance from two
' configuration hashtables, sets the customer, card or bank-account and reference properties,
' calls one transaction method, and then reads TransactionStatus, ResponseMessage,
' TransactionReference and AuthorizationLog back from the same instance. Each gateway method
' follows one pattern: FillValues turns the properties into SDK data objects, an SDK transaction
' is built and submitted, and the response is copied into the result properties, with failures
' explained from an XML message table. Card authorizations and profile-based reference
' transactions are then screened against the merchant's AVS, ZIP and CVV rejection lists, which
' can turn an approved response into FAILED. eCheck sales authorize first, then run a delayed
' capture, and void the authorization when that capture does not succeed.
Imports System.Data.SqlClient
Imports System.Text
Imports CALNENIX.Server.PaymentHandler.PaymentHandlerInterface
Imports PayPal.Payments.Transactions
Imports PayPal.Payments.Common
Imports PayPal.Payments.Common.Utility
Imports PayPal.Payments.DataObjects
Imports System.Data
Imports System.Globalization
Imports CALNENIX.Common

''' <summary>
''' Configuration is read only in the constructor. Later changes to the settings tables are not seen
''' by an existing instance, and defaults that FillMerchantAndConnection writes into the settings
''' fields stay in place for every later call.
''' </summary>
Public Class VeriSign
    Implements IUniversalPaymentHandler

    ''' <summary>
    ''' Customer identity and address fields are copied into the Payflow BillTo by FillValues. First
    ''' and last name are skipped for ECHECK requests, where they are instead joined into the check
    ''' writer name.
    ''' </summary>
    Dim _CustomerFirstName As String
    Public Property CustomerFirstName() As String Implements IUniversalPaymentHandler.CustomerFirstName
        Get
            Return _CustomerFirstName
        End Get
        Set(ByVal Value As String)
            _CustomerFirstName = Value
        End Set
    End Property
    Dim _CustomerLastName As String
    Public Property CustomerLastName() As String Implements IUniversalPaymentHandler.CustomerLastName
        Get
            Return _CustomerLastName
        End Get
        Set(ByVal Value As String)
            _CustomerLastName = Value
        End Set
    End Property
    Dim _CustomerStreetLine1 As String
    Public Property CustomerStreetLine1() As String Implements IUniversalPaymentHandler.CustomerStreetLine1
        Get
            Return _CustomerStreetLine1
        End Get
        Set(ByVal Value As String)
            _CustomerStreetLine1 = Value
        End Set
    End Property
    Dim _CustomerStreetLine2 As String
    Public Property CustomerStreetLine2() As String Implements IUniversalPaymentHandler.CustomerStreetLine2
        Get
            Return _CustomerStreetLine2
        End Get
        Set(ByVal Value As String)
            _CustomerStreetLine2 = Value
        End Set
    End Property
    Dim _CustomerCity As String
    Public Property CustomerCity() As String Implements IUniversalPaymentHandler.CustomerCity
        Get
            Return _CustomerCity
        End Get
        Set(ByVal Value As String)
            _CustomerCity = Value
        End Set
    End Property
    Dim _CustomerState As String
    Public Property CustomerState() As String Implements IUniversalPaymentHandler.CustomerState
        Get
            Return _CustomerState
        End Get
        Set(ByVal Value As String)
            _CustomerState = Value
        End Set
    End Property
    Dim _CustomerPostalCode As String
    Public Property CustomerPostalCode() As String Implements IUniversalPaymentHandler.CustomerPostalCode
        Get
            Return _CustomerPostalCode
        End Get
        Set(ByVal Value As String)
            _CustomerPostalCode = Value
        End Set
    End Property
    Dim _CustomerCountry As String
    Public Property CustomerCountry() As String Implements IUniversalPaymentHandler.CustomerCountry
        Get
            Return _CustomerCountry
        End Get
        Set(ByVal Value As String)
            _CustomerCountry = Value
        End Set
    End Property
    Dim _CustomerEMail As String
    Public Property CustomerEMail() As String Implements IUniversalPaymentHandler.CustomerEMail
        Get
            Return _CustomerEMail
        End Get
        Set(ByVal Value As String)
            _CustomerEMail = Value
        End Set
    End Property
    Dim _CustomerPhone As String
    Public Property CustomerPhone() As String Implements IUniversalPaymentHandler.CustomerPhone
        Get
            Return _CustomerPhone
        End Get
        Set(ByVal Value As String)
            _CustomerPhone = Value
        End Set
    End Property
    Dim _CustomerIPAddress As String
    Public Property CustomerIPAddress() As String Implements IUniversalPaymentHandler.CustomerIPAddress
        Get
            Return _CustomerIPAddress
        End Get
        Set(ByVal Value As String)
            _CustomerIPAddress = Value
        End Set
    End Property
    ''' <summary>
    ''' Sent to the gateway as the customer-info IP address when FillValues builds the invoice.
    ''' </summary>
    Dim _ServerIPAddress As String
    Public Property ServerIPAddress() As String Implements IUniversalPaymentHandler.ServerIPAddress
        Get
            Return _ServerIPAddress
        End Get
        Set(ByVal Value As String)
            _ServerIPAddress = Value
        End Set
    End Property
    ''' <summary>
    ''' The value is stored exactly as assigned but returned through Encryption.Decrypt, so callers
    ''' assign the encrypted form. FillValues reads the decrypted number once to build the
    ''' CreditCard and then assigns Nothing, and AuthorizeTransaction assigns an empty string in its
    ''' Finally block.
    ''' </summary>
    Dim _creditCardNumber As String
    Public Property CreditCardNumber() As String Implements IUniversalPaymentHandler.CreditCardNumber
        Get
            Return Encryption.Decrypt(_creditCardNumber)
        End Get
        Set(ByVal Value As String)
            _creditCardNumber = Value
        End Set
    End Property
    Dim _creditCardExpMonth As String
    Public Property CreditCardExpMonth() As String Implements IUniversalPaymentHandler.CreditCardExpMonth
        Get
            Return _creditCardExpMonth
        End Get
        Set(ByVal Value As String)
            _creditCardExpMonth = Value
        End Set
    End Property
    ''' <summary>
    ''' Two-digit years are sent as given. FillValues rewrites a four-digit year to its last two
    ''' digits on this property, so the instance keeps the shortened value after any card request.
    ''' </summary>
    Dim _creditCardExpYear As String
    Public Property CreditCardExpYear() As String Implements IUniversalPaymentHandler.CreditCardExpYear
        Get
            Return _creditCardExpYear
        End Get
        Set(ByVal Value As String)
            _creditCardExpYear = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same decrypt-on-read pattern as the card number. FillValues assigns Nothing right
    ''' after copying the value into the SDK card object, even when that copy throws.
    ''' </summary>
    Dim _creditCardCVV As String
    Public Property CreditCardCVV() As String Implements IUniversalPaymentHandler.CreditCardCVV
        Get
            Return Encryption.Decrypt(_creditCardCVV)
        End Get
        Set(ByVal Value As String)
            _creditCardCVV = Value
        End Set
    End Property
    ''' <summary>
    ''' Read only for the recurring optional-transaction amount. Every other amount is sent in the
    ''' configured merchant currency, or with no currency code for eCheck amounts.
    ''' </summary>
    Dim _TransactionCurrency As String
    Public Property TransactionCurrency() As String Implements IUniversalPaymentHandler.TransactionCurrency
        Get
            Return _TransactionCurrency
        End Get
        Set(ByVal Value As String)
            _TransactionCurrency = Value
        End Set
    End Property
    ''' <summary>
    ''' Sent as the invoice amount. CustomerProfileTransaction forces it to 1 and
    ''' AccountVerificationTransaction forces it to 0 before they delegate, overwriting the caller's
    ''' value.
    ''' </summary>
    Dim _transactionAmount As Decimal
    Public Property TransactionAmount() As Decimal Implements IUniversalPaymentHandler.TransactionAmount
        Get
            Return _transactionAmount
        End Get
        Set(ByVal Value As Decimal)
            _transactionAmount = Value
        End Set
    End Property
    ''' <summary>
    ''' RoutingNumber and AccountNumber are concatenated with no separator into the CheckPayment
    ''' that FillValues builds for ECHECK requests.
    ''' </summary>
    Dim _routingNumber As String
    Public Property RoutingNumber() As String Implements IUniversalPaymentHandler.RoutingNumber
        Get
            Return _routingNumber
        End Get
        Set(ByVal Value As String)
            _routingNumber = Value
        End Set
    End Property
    Dim _accountNumber As String
    Public Property AccountNumber() As String Implements IUniversalPaymentHandler.AccountNumber
        Get
            Return _accountNumber
        End Get
        Set(ByVal Value As String)
            _accountNumber = Value
        End Set
    End Property
    Dim _accountType As String
    Public Property AccountType() As String Implements IUniversalPaymentHandler.AccountType
        Get
            Return _accountType
        End Get
        Set(ByVal Value As String)
            _accountType = Value
        End Set
    End Property
    Dim _checkNumber As String
    Public Property CheckNumber() As String Implements IUniversalPaymentHandler.CheckNumber
        Get
            Return _checkNumber
        End Get
        Set(ByVal Value As String)
            _checkNumber = Value
        End Set
    End Property
    Dim _checkType As String
    Public Property CheckType() As String Implements IUniversalPaymentHandler.CheckType
        Get
            Return _checkType
        End Get
        Set(ByVal Value As String)
            _checkType = Value
        End Set
    End Property
    ''' <summary>
    ''' FillValues puts the state code directly in front of the licence number when it fills the
    ''' check tender's DL field.
    ''' </summary>
    Dim _driverLicenseNumber As String
    Public Property DriverLicenseNumber() As String Implements IUniversalPaymentHandler.DriverLicenseNumber
        Get
            Return _driverLicenseNumber
        End Get
        Set(ByVal Value As String)
            _driverLicenseNumber = Value
        End Set
    End Property
    Dim _driverLicenseStateCode As String
    Public Property DriverLicenseStateCode() As String Implements IUniversalPaymentHandler.DriverLicenseStateCode
        Get
            Return _driverLicenseStateCode
        End Get
        Set(ByVal Value As String)
            _driverLicenseStateCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Passed unchanged to the check tender's SS field for eCheck requests.
    ''' </summary>
    Dim _ssn As String
    Public Property SSN() As String Implements IUniversalPaymentHandler.SSN
        Get
            Return _ssn
        End Get
        Set(ByVal Value As String)
            _ssn = Value
        End Set
    End Property
    Dim _birthDate As Date
    Public Property BirthDate() As Date Implements IUniversalPaymentHandler.BirthDate
        Get
            Return _birthDate
        End Get
        Set(ByVal Value As Date)
            _birthDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Used as the Payflow user. When configuration supplies no vendor, FillMerchantAndConnection
    ''' also copies it into Vendor on the first call.
    ''' </summary>
    Dim _MerchantLogon As String
    Public Property MerchantLogon() As String Implements IUniversalPaymentHandler.MerchantLogon
        Get
            Return _MerchantLogon
        End Get
        Set(ByVal Value As String)
            _MerchantLogon = Value
        End Set
    End Property
    ''' <summary>
    ''' The write-only reference inputs are read through their backing fields. This one feeds
    ''' SettleTransaction and VoidAuthorizedTransaction, and CustomerProfileTransaction also assigns
    ''' it the reference returned by its own authorization.
    ''' </summary>
    Dim _AuthReference As String
    Public WriteOnly Property AuthReference() As String Implements IUniversalPaymentHandler.AuthReference
        Set(ByVal Value As String)
            _AuthReference = Value
        End Set
    End Property
    ''' <summary>
    ''' Read from the private field by ManualAuthorizeTransaction, because the property is
    ''' write-only, and sent with the card in one voice-authorization request.
    ''' </summary>
    Dim _VerbalAuthorizationCode As String
    Public WriteOnly Property VerbalAuthorizationCode() As String Implements IUniversalPaymentHandler.VerbalAuthorizationCode
        Set(ByVal Value As String)
            _VerbalAuthorizationCode = Value
        End Set
    End Property
    ''' <summary>
    ''' When empty, CreditTransaction sends a standalone credit to the card. When set, the credit
    ''' references this earlier capture.
    ''' </summary>
    Dim _CaptureReference As String
    Public WriteOnly Property CaptureReference() As String Implements IUniversalPaymentHandler.CaptureReference
        Set(ByVal Value As String)
            _CaptureReference = Value
        End Set
    End Property
    ''' <summary>
    ''' The reference code fills both InvNum and Comment1 on the invoice, the order number fills
    ''' PoNum, and the customer ID fills both CustRef and the customer-info CustId.
    ''' </summary>
    Dim _CalnenixReferenceCode As String
    Public Property CalnenixReferenceCode() As String Implements IUniversalPaymentHandler.CalnenixReferenceCode
        Get
            Return _CalnenixReferenceCode
        End Get
        Set(ByVal Value As String)
            _CalnenixReferenceCode = Value
        End Set
    End Property
    Dim _calnenixCustomerIDReference As String
    Public Property CalnenixCustomerIDReference() As String Implements IUniversalPaymentHandler.CalnenixCustomerIDReference
        Get
            Return _calnenixCustomerIDReference
        End Get
        Set(ByVal Value As String)
            _calnenixCustomerIDReference = Value
        End Set
    End Property
    Dim _calnenixOrderNoReference As String
    Public Property CalnenixOrderNoReference() As String Implements IUniversalPaymentHandler.CalnenixOrderNoReference
        Get
            Return _calnenixOrderNoReference
        End Get
        Set(ByVal Value As String)
            _calnenixOrderNoReference = Value
        End Set
    End Property
    Dim _CalnenixUser As String
    Public Property CalnenixUser() As String Implements IUniversalPaymentHandler.CalnenixUser
        Get
            Return _CalnenixUser
        End Get
        Set(ByVal Value As String)
            _CalnenixUser = Value
        End Set
    End Property
    Dim _originalrequestToken As String
    Public Property OriginalRequestToken() As String Implements IUniversalPaymentHandler.OriginalRequestToken
        Get
            Return _originalrequestToken
        End Get
        Set(ByVal Value As String)
            _originalrequestToken = Value
        End Set
    End Property
    ''' <summary>
    ''' InquiryTransaction looks this reference up. The two verification wrappers treat a value that
    ''' starts with PROFILE as a stored profile and strip that text to obtain ProfileID.
    ''' </summary>
    Dim _originalTransactionReference As String
    Public Property OriginalTransactionReference() As String Implements IUniversalPaymentHandler.OriginalTransactionReference
        Get
            Return _originalTransactionReference
        End Get
        Set(ByVal Value As String)
            _originalTransactionReference = Value
        End Set
    End Property
    ''' <summary>
    ''' Selects the recurring operation. Exactly "A" builds a RecurringAddTransaction, and any other
    ''' value is passed as the action code to a generic RecurringTransaction.
    ''' </summary>
    Dim _Action As String
    Public Property Action() As String Implements IUniversalPaymentHandler.Action
        Get
            Return _Action
        End Get
        Set(ByVal Value As String)
            _Action = Value
        End Set
    End Property
    ''' <summary>
    ''' Used by ReferenceTransaction as the original profile reference. CustomerProfileTransaction
    ''' overwrites it with the last TransactionReference once it finishes.
    ''' </summary>
    Dim _ProfileID As String
    Public Property ProfileID() As String Implements IUniversalPaymentHandler.ProfileID
        Get
            Return _ProfileID
        End Get
        Set(ByVal Value As String)
            _ProfileID = Value
        End Set
    End Property
    Dim _ProfileName As String
    Public Property ProfileName() As String Implements IUniversalPaymentHandler.ProfileName
        Get
            Return _ProfileName
        End Get
        Set(ByVal Value As String)
            _ProfileName = Value
        End Set
    End Property
    ''' <summary>
    ''' The date is stored as text. The setter converts the Date using the current culture and the
    ''' getter parses it back with CDate. FillValues then formats it as two-digit month, two-digit
    ''' day and four-digit year with no separators for the recurring start.
    ''' </summary>
    Dim _InstallmentBeginDate As String
    Public Property InstallmentBeginDate() As Date Implements IUniversalPaymentHandler.InstallmentBeginDate
        Get
            Return CDate(_InstallmentBeginDate)
        End Get
        Set(ByVal Value As Date)
            _InstallmentBeginDate = Value
        End Set
    End Property
    Dim _PayPeriod As String
    Public Property PayPeriod() As String Implements IUniversalPaymentHandler.PayPeriod
        Get
            Return _PayPeriod
        End Get
        Set(ByVal Value As String)
            _PayPeriod = Value
        End Set
    End Property
    Dim _Term As Integer
    Public Property Term() As Integer Implements IUniversalPaymentHandler.Term
        Get
            Return _Term
        End Get
        Set(ByVal Value As Integer)
            _Term = Value
        End Set
    End Property
    Dim _OptinalTransaction As String
    Public Property OptinalTransaction() As String Implements IUniversalPaymentHandler.OptinalTransaction
        Get
            ' An unset or empty value reads back as "A". Recurring requests therefore always carry
            ' an optional-transaction code, and only "S" also attaches OptinalTransactionAmount.
            If String.IsNullOrEmpty(_OptinalTransaction) Then
                Return "A"
            End If
            Return _OptinalTransaction
        End Get
        Set(ByVal Value As String)
            _OptinalTransaction = Value
        End Set
    End Property
    Dim _OptinalTransactionAmount As Decimal
    ''' <summary>
    ''' Sent only when OptinalTransaction is "S", and then in TransactionCurrency rather than the
    ''' merchant currency.
    ''' </summary>
    Public Property OptinalTransactionAmount() As Decimal Implements IUniversalPaymentHandler.OptinalTransactionAmount
        Get
            Return _OptinalTransactionAmount
        End Get
        Set(ByVal Value As Decimal)
            _OptinalTransactionAmount = Value
        End Set
    End Property
    Dim _ReferenceTransactionType As String
    ''' <summary>
    ''' ReferenceTransaction maps "SALE" to "S" and "CREDIT" to "C". Any other value, including
    ''' empty or Nothing, falls through to "A".
    ''' </summary>
    Public Property ReferenceTransactionType() As String Implements IUniversalPaymentHandler.ReferenceTransactionType
        Get
            Return _ReferenceTransactionType
        End Get
        Set(ByVal Value As String)
            _ReferenceTransactionType = Value
        End Set
    End Property
    Dim _CardType As String
    Public Property CardType As String Implements IUniversalPaymentHandler.CardType
        Get
            Return _CardType
        End Get
        Set(value As String)
            _CardType = value
        End Set
    End Property

    Dim _TokenizeSale As Boolean
    Public Property TokenizeSale() As Boolean Implements IUniversalPaymentHandler.TokenizeSale
        Get
            Return _TokenizeSale
        End Get
        Set(ByVal value As Boolean)
            _TokenizeSale = value
        End Set
    End Property

    ''' <summary>
    ''' The result properties from here on are written by the transaction methods and overwritten on
    ''' each call. For card calls this one receives the gateway auth code, but eCheckTransaction
    ''' stores the processor host code here instead.
    ''' </summary>
    Dim _AuthorizationCode As String
    Public Property AuthorizationCode() As String Implements IUniversalPaymentHandler.AuthorizationCode
        Get
            Return _AuthorizationCode
        End Get
        Set(ByVal Value As String)
            _AuthorizationCode = Value
        End Set
    End Property
    Dim _TransactionReference As String
    ''' <summary>
    ''' Holds the gateway reference of the last submitted request, or the recurring profile
    ''' reference after a recurring call. The eCheck capture and void helpers and
    ''' CustomerProfileTransaction's void all use it as their original reference.
    ''' </summary>
    Public Property TransactionReference() As String Implements IUniversalPaymentHandler.TransactionReference
        Get
            Return _TransactionReference
        End Get
        Set(ByVal Value As String)
            _TransactionReference = Value
        End Set
    End Property
    Dim _ResponseCode As String
    ''' <summary>
    ''' Receives the numeric Result as text. 0 is the only value the methods treat as success.
    ''' </summary>
    Public Property ResponseCode() As String Implements IUniversalPaymentHandler.ResponseCode
        Get
            Return _ResponseCode
        End Get
        Set(ByVal Value As String)
            _ResponseCode = Value
        End Set
    End Property
    Dim _ResponseMessage As String
    ''' <summary>
    ''' Starts as the gateway response message, but may be replaced by the XML error text, an AVS or
    ''' CVV rejection text, the host response for eCheck, or the SDK context errors when it is still
    ''' empty.
    ''' </summary>
    Public Property ResponseMessage() As String Implements IUniversalPaymentHandler.ResponseMessage
        Get
            Return _ResponseMessage
        End Get
        Set(ByVal Value As String)
            _ResponseMessage = Value
        End Set
    End Property
    Dim _AVSResponseCode As String
    ''' <summary>
    ''' The authorize, settle and reference methods store the IAVS value when it is "Y" and the
    ''' address match result otherwise. The credit and manual-authorization methods store IAVS
    ''' directly.
    ''' </summary>
    Public Property AVSResponseCode() As String Implements IUniversalPaymentHandler.AVSResponseCode
        Get
            Return _AVSResponseCode
        End Get
        Set(ByVal Value As String)
            _AVSResponseCode = Value
        End Set
    End Property
    Dim _CVVResponseCode As String
    Public Property CVVResponseCode() As String Implements IUniversalPaymentHandler.CVVResponseCode
        Get
            Return _CVVResponseCode
        End Get
        Set(ByVal Value As String)
            _CVVResponseCode = Value
        End Set
    End Property
    Dim _ZIPResponseCode As String
    Public Property ZIPResponseCode() As String Implements IUniversalPaymentHandler.ZIPResponseCode
        Get
            Return _ZIPResponseCode
        End Get
        Set(ByVal Value As String)
            _ZIPResponseCode = Value
        End Set
    End Property
    Dim _AuthorizationTime As Date
    ''' <summary>
    ''' Records the clock time right after submission. AuthorizationTimeTaken holds the elapsed
    ''' seconds with six decimals and a " sec" suffix; for example, 1.25 seconds becomes "1.250000
    ''' sec".
    ''' </summary>
    Public Property AuthorizationTime() As Date Implements IUniversalPaymentHandler.AuthorizationTime
        Get
            Return _AuthorizationTime
        End Get
        Set(ByVal Value As Date)
            _AuthorizationTime = Value
        End Set
    End Property
    Dim _AuthorizationTimeTaken As String
    Public Property AuthorizationTimeTaken() As String Implements IUniversalPaymentHandler.AuthorizationTimeTaken
        Get
            Return _AuthorizationTimeTaken
        End Get
        Set(ByVal Value As String)
            _AuthorizationTimeTaken = Value
        End Set
    End Property
    Dim _AuthorizationLog As String = String.Empty
    ''' <summary>
    ''' Starts empty. Each transaction method first replaces it with the return value of FillValues
    ''' or FillMerchantAndConnection, so a non-empty value at that point is an error message, and
    ''' the gateway details are appended to it afterwards.
    ''' </summary>
    Public Property AuthorizationLog() As String Implements IUniversalPaymentHandler.AuthorizationLog
        Get
            Return _AuthorizationLog
        End Get
        Set(ByVal Value As String)
            _AuthorizationLog = Value
        End Set
    End Property
    Dim _TransactionStatus As String = String.Empty
    ''' <summary>
    ''' The methods set "SUCCESS" or "FAILED". Only eCheckTransaction clears this before submitting,
    ''' so an early exit in the other methods leaves the previous call's value in place.
    ''' </summary>
    Public Property TransactionStatus() As String Implements IUniversalPaymentHandler.TransactionStatus
        Get
            Return _TransactionStatus
        End Get
        Set(ByVal Value As String)
            _TransactionStatus = Value
        End Set
    End Property
    Dim _processorReconciliationID As String
    Public Property ProcessorReconciliationID() As String Implements IUniversalPaymentHandler.ProcessorReconciliationID
        Get
            Return _processorReconciliationID
        End Get
        Set(ByVal Value As String)
            _processorReconciliationID = Value
        End Set
    End Property
    Dim _requestToken As String
    Public Property RequestToken() As String Implements IUniversalPaymentHandler.RequestToken
        Get
            Return _requestToken
        End Get
        Set(ByVal Value As String)
            _requestToken = Value
        End Set
    End Property

    Dim _ProcessorResponseCode As String
    ''' <summary>
    ''' Receives the processor host code. ProcessorResponseMessage takes the first extended-data
    ''' item named hostresp, in any letter case, and keeps its earlier value when none is returned.
    ''' </summary>
    Public Property ProcessorResponseCode() As String Implements IUniversalPaymentHandler.ProcessorResponseCode
        Get
            Return _ProcessorResponseCode
        End Get
        Set(ByVal Value As String)
            _ProcessorResponseCode = Value
        End Set
    End Property
    Dim _ProcessorResponseMessage As String
    Public Property ProcessorResponseMessage() As String Implements IUniversalPaymentHandler.ProcessorResponseMessage
        Get
            Return _ProcessorResponseMessage
        End Get
        Set(ByVal Value As String)
            _ProcessorResponseMessage = Value
        End Set
    End Property


    Public Function GetAdditionalResponses() As IDictionary(Of String, String) Implements IUniversalPaymentHandler.GetAdditionalResponses
        ' Returns Nothing, so callers of this handler get no dictionary of extra response fields.
        Return Nothing
    End Function


#Region " Variable Declarations "
    ''' <summary>
    ''' Gateway connection settings loaded as text by SetPaymentHandlerProperties.
    ''' FillMerchantAndConnection converts the ports with CInt and the timeout with CDbl, so
    ''' non-numeric values surface there as an error message instead of a submission.
    ''' </summary>
    Private HostURL, HostPort As String
    Private ProxyURL, ProxyUser, ProxyPassword, ProxyPort, TransactionTimeOut As String
    Private PaymentHandlerServer As String
    ''' <summary>
    ''' Holds the rejection lists and the current request type. Each card or eCheck method sets
    ''' TransactionType before calling FillValues, which branches on it for the eCheck data and for
    ''' deciding when an empty expiry year is allowed.
    ''' </summary>
    Private RejectedAVSCodes, RejectedCVVCodes, TransactionType As String
    Private RejectedZipErrorCodes As String
    ''' <summary>
    ''' Merchant credentials and screening flags from SetMerchantProperties. The password is held
    ''' already decrypted, and each Ignore flag enables its screen only when it equals "N".
    ''' </summary>
    Private Vendor, Partner, MerchantPassword, MerchantCurrency As String
    Private IgnoreAVS, IgnoreCVV As String
    Private IgnoreZIP As String
    Private CcpAuthHoldPeriod As String
    Private ForceRefund As String
#End Region

#Region " Custom Entry Variables "
    Private _ExtendedData As IDictionary(Of String, String)

    Public Property ExtendedData() As IDictionary(Of String, String) Implements IUniversalPaymentHandler.ExtendedData
        Get
            Return _ExtendedData
        End Get
        Set(ByVal AutoPropertyValue As IDictionary(Of String, String))
            _ExtendedData = AutoPropertyValue
        End Set
    End Property
#End Region


    Public Property IsPaypalSelected As Boolean Implements IUniversalPaymentHandler.IsPaypalSelected
    Public Property PaypalPayorId As String Implements IUniversalPaymentHandler.PaypalPayorId
    Public Property PaypalToken As String Implements IUniversalPaymentHandler.PaypalToken
    Public Property PaypalTransactionId As String Implements IUniversalPaymentHandler.PaypalTransactionId

#Region " Constructor "
    ' Constructor
    Public Sub New(ByVal htPaymentHandler As Hashtable, ByVal htMerchant As Hashtable)
        ' Payment-handler settings are read before merchant settings. Either step wraps any
        ' failure in an ApplicationException, so construction throws instead of returning a partly
        ' configured handler.
        SetPaymentHandlerProperties(htPaymentHandler)
        SetMerchantProperties(htMerchant)
    End Sub
#End Region
#Region " Authorization Transaction "
    ' Purpose of this transaction is to reserve the specific amount from customer credit card
    Public Sub AuthorizeTransaction() Implements IUniversalPaymentHandler.AuthorizeTransaction
        ' Reserves the amount on the card. FillValues fills these locals by reference: User,
        ' Connection, CC and Card start as Nothing and come back populated, while the invoice,
        ' bill-to and customer-info objects are created here and filled in place.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim trans As AuthorizationTransaction = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim fraudResponse As FraudResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing

        Try
            ' PRE-SALE is not among the types allowed to omit the expiry year, so FillValues
            ' rejects an authorization that has no valid year before anything is submitted.
            TransactionType = "PRE-SALE"
            ' A non-empty return is the error text from building the request. It becomes the whole
            ' log, and nothing is sent to the gateway.
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            ' Timing starts after FillValues, so the elapsed time covers building and submitting
            ' the SDK transaction, not the preparation of request data.
            Dim startTime As Date = Now

            trans = New AuthorizationTransaction(User, Connection, Inv, Card, PayflowUtility.RequestId)
            ' Verbosity is set to HIGH before every submission in this class except those in the
            ' eCheck capture and void helpers.
            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime
            If Resp IsNot Nothing Then
                trxnResponse = Resp.TransactionResponse
                If trxnResponse IsNot Nothing Then
                    ' The raw gateway fields are logged before they are copied to properties. The
                    ' log therefore shows the original values even when the AVS or CVV screen
                    ' later rewrites the status and message.
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine & "Authorization Code : " & trxnResponse.AuthCode & Environment.NewLine & "AVS Address : " & trxnResponse.AVSAddr & Environment.NewLine & "AVS Zip : " & trxnResponse.AVSZip & Environment.NewLine & "IAVS = " & trxnResponse.IAVS & Environment.NewLine & "CVV2 Match = " & trxnResponse.CVV2Match

                    AuthorizationCode = trxnResponse.AuthCode
                    TransactionReference = trxnResponse.Pnref

                    ' A "Y" in IAVS takes precedence. Any other IAVS value, including empty, falls
                    ' back to the address match result.
                    If Not String.IsNullOrEmpty(trxnResponse.IAVS) AndAlso trxnResponse.IAVS = "Y" Then
                        AVSResponseCode = trxnResponse.IAVS
                    Else
                        AVSResponseCode = trxnResponse.AVSAddr
                    End If

                    ZIPResponseCode = trxnResponse.AVSZip
                    CVVResponseCode = trxnResponse.CVV2Match
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    ProcessorResponseCode = trxnResponse.HostCode

                    'Get response message from host
                    If Not Resp.ExtendDataList Is Nothing Then
                        For Each item As ExtendData In Resp.ExtendDataList
                            ' The name test is case-insensitive through ToLower, and the loop
                            ' stops at the first hostresp item.
                            If item.ParamName.ToLower() = "hostresp" Then
                                ProcessorResponseMessage = item.ParamValue
                                Exit For
                            End If
                        Next
                    End If

                    ' Result is numeric. Only 0 gives SUCCESS; every other value, including
                    ' negative ones, gives FAILED.
                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    ' For a failure that carries a gateway message, the XML table text replaces
                    ' ResponseMessage. When the table also has an action, the message becomes the
                    ' text and the action on two lines. The method then returns before the fraud
                    ' logging, the SDK error logging and the AVS/CVV screens. A failure with an
                    ' empty message continues down the normal path instead.
                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = String.Empty
                        Dim strErrAction As String = String.Empty
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        If (Not String.IsNullOrEmpty(strErrmsg)) Then
                            AuthorizationLog &= Environment.NewLine & strErrmsg
                            ResponseMessage = strErrmsg
                        End If
                        If (Not String.IsNullOrEmpty(strErrAction)) Then
                            AuthorizationLog &= Environment.NewLine & strErrAction
                            ResponseMessage = strErrmsg & Environment.NewLine & strErrAction
                        End If
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                'Get fraud response
                fraudResponse = Resp.FraudResponse
                If fraudResponse IsNot Nothing Then
                    ' Fraud messages are logged only when at least one of the two is present. Both
                    ' lines are then written, even if one of them is empty.
                    If Not String.IsNullOrEmpty(fraudResponse.PreFpsMsg) OrElse Not String.IsNullOrEmpty(fraudResponse.PostFpsMsg) Then
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Pre-Message) : " & fraudResponse.PreFpsMsg
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Post-Message) : " & fraudResponse.PostFpsMsg
                    End If
                End If

                ' GetStatus adds a summary line. SDK context errors are appended to the log, and
                ' they become ResponseMessage only when the gateway supplied no message.
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                End If

                ' The screens run only on an approved response. The status is tested again before
                ' the CVV screen, so a card already failed by the AVS screen keeps the AVS message
                ' instead of having it overwritten by the CVV text.
                If TransactionStatus = "SUCCESS" Then
                    AuthorizeAVS(trxnResponse)
                End If
                If TransactionStatus = "SUCCESS" Then
                    AuthorizeCVV(trxnResponse)
                End If
            Else
                ' When no response object comes back at all, TransactionStatus is left unchanged
                ' and only a generic failure line is logged.
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If
        Catch ex As Exception
            ' Exceptions, including SDK and conversion errors, are appended to the log and not
            ' rethrown. Callers must read TransactionStatus and the log to learn the outcome.
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
            ' Clearing the card number here also covers paths where FillValues returned before its
            ' own clearing step, such as a rejected expiry year.
            CreditCardNumber = String.Empty
        End Try
    End Sub
#End Region
#Region " Authorization Transaction "
    ' Purpose of this transaction is to capture the funds reserved using the Authorize Transaction Request
    Public Sub SettleTransaction() Implements IUniversalPaymentHandler.SettleTransaction
        ' Captures funds held by an earlier authorization. SALE is allowed an empty expiry year,
        ' in which case FillValues builds no card tender and only the reference, invoice and
        ' credentials are sent.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim trans As CaptureTransaction = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim fraudResponse As FraudResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing

        Try
            TransactionType = "SALE"
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            ' A capture needs the earlier authorization's reference. Without one the request is
            ' refused locally: the log is replaced by the rejection text and the status is set to
            ' FAILED.
            If _AuthReference <> "" Then
                ' FillValues clears the card number once it has built a card, so the card tender
                ' it built tells a card capture from a check capture.
                If Card Is Nothing Then
                    'Capture Echeck
                    trans = New CaptureTransaction(_AuthReference, User, Connection, Inv, PayflowUtility.RequestId)
                Else
                    'Capture Credit Card Transaction
                    trans = New CaptureTransaction(_AuthReference, User, Connection, Inv, Card, PayflowUtility.RequestId)
                End If
                trans.Verbosity = "HIGH"
                Resp = trans.SubmitTransaction()
                trans = Nothing
            Else
                AuthorizationLog = "Pre-Authorization transaction reference number does not exist in this Post-Authorization transaction. Transaction request is being rejected."
                TransactionStatus = "FAILED"
                Exit Sub
            End If

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime
            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    ' The capture log leaves out the IAVS and CVV2 lines that the authorization
                    ' log contains.
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine & "Authorization Code : " & trxnResponse.AuthCode & Environment.NewLine & "AVS Address : " & trxnResponse.AVSAddr & Environment.NewLine & "AVS Zip : " & trxnResponse.AVSZip & Environment.NewLine

                    AuthorizationCode = trxnResponse.AuthCode
                    TransactionReference = trxnResponse.Pnref

                    ' AVSResponseCode is first set from IAVS and then overwritten by the
                    ' IAVS/address choice below. CVVResponseCode is cleared rather than read from
                    ' the response.
                    AVSResponseCode = trxnResponse.IAVS
                    CVVResponseCode = ""
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    If Not String.IsNullOrEmpty(trxnResponse.IAVS) AndAlso trxnResponse.IAVS = "Y" Then
                        AVSResponseCode = trxnResponse.IAVS
                    Else
                        AVSResponseCode = trxnResponse.AVSAddr
                    End If
                    ZIPResponseCode = trxnResponse.AVSZip

                    ProcessorResponseCode = trxnResponse.HostCode

                    'Get response message from host
                    If Not Resp.ExtendDataList Is Nothing Then
                        For Each item As ExtendData In Resp.ExtendDataList
                            If item.ParamName.ToLower() = "hostresp" Then
                                ProcessorResponseMessage = item.ParamValue
                                Exit For
                            End If
                        Next
                    End If

                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    ' Unlike the authorization path, the XML message and action are only appended
                    ' to the log here, and ResponseMessage keeps the gateway's own text.
                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = ""
                        Dim strErrAction As String = ""
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & strErrmsg & Environment.NewLine & strErrAction
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                'Get fraud response
                fraudResponse = Resp.FraudResponse
                If fraudResponse IsNot Nothing Then
                    If Not String.IsNullOrEmpty(fraudResponse.PreFpsMsg) OrElse Not String.IsNullOrEmpty(fraudResponse.PostFpsMsg) Then
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Pre-Message) : " & fraudResponse.PreFpsMsg
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Post-Message) : " & fraudResponse.PostFpsMsg
                    End If
                End If

                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                ' No AVS or CVV screen follows a capture, so the gateway Result alone decides its
                ' status.
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                    Exit Sub
                End If
            Else
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
        End Try
    End Sub
#End Region
#Region " Credit Transaction "
    ' Purpose of this transaction is to refund the specific amount to customer credit card
    Public Sub CreditTransaction() Implements IUniversalPaymentHandler.CreditTransaction
        ' Refunds to the card. CREDIT is allowed an empty expiry year, in which case Card is
        ' passed to the SDK credit as Nothing.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim trans As CreditTransaction = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim fraudResponse As FraudResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing

        Try
            TransactionType = "CREDIT"
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            ' An empty capture reference sends a standalone credit to the card. Otherwise the
            ' credit is tied to the earlier capture through that reference.
            If _CaptureReference = "" Then
                trans = New CreditTransaction(User, Connection, Inv, Card, PayflowUtility.RequestId)
            Else
                trans = New CreditTransaction(_CaptureReference, User, Connection, Inv, Card, PayflowUtility.RequestId)
            End If
            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime

            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    ' A credit logs only the result, reference and message. AVSResponseCode takes
                    ' IAVS directly, CVVResponseCode is cleared, and no AVS or CVV screen runs.
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine

                    AuthorizationCode = trxnResponse.AuthCode
                    TransactionReference = trxnResponse.Pnref

                    AVSResponseCode = trxnResponse.IAVS
                    CVVResponseCode = ""
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    ProcessorResponseCode = trxnResponse.HostCode

                    'Get response message from host
                    If Not Resp.ExtendDataList Is Nothing Then
                        For Each item As ExtendData In Resp.ExtendDataList
                            If item.ParamName.ToLower() = "hostresp" Then
                                ProcessorResponseMessage = item.ParamValue
                                Exit For
                            End If
                        Next
                    End If

                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = ""
                        Dim strErrAction As String = ""
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & strErrmsg & Environment.NewLine & strErrAction
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                'Get fraud response
                fraudResponse = Resp.FraudResponse
                If fraudResponse IsNot Nothing Then
                    If Not String.IsNullOrEmpty(fraudResponse.PreFpsMsg) OrElse Not String.IsNullOrEmpty(fraudResponse.PostFpsMsg) Then
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Pre-Message) : " & fraudResponse.PreFpsMsg
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Post-Message) : " & fraudResponse.PostFpsMsg
                    End If
                End If

                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                    Exit Sub
                End If
            Else
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
        End Try
    End Sub
#End Region
#Region " Manual Authorization "
    ' Purpose of this authorization is obtaining after making call to VeriSign phone support
    Public Sub ManualAuthorizeTransaction() Implements IUniversalPaymentHandler.ManualAuthorizeTransaction
        ' MANUAL-AUTH is not among the types allowed to omit the expiry year, so a complete card
        ' must be present for the voice authorization to be built.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim trans As VoiceAuthTransaction = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim fraudResponse As FraudResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing

        Try
            TransactionType = "MANUAL-AUTH"
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            trans = New VoiceAuthTransaction(_VerbalAuthorizationCode, User, Connection, Inv, Card, PayflowUtility.RequestId)

            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime
            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine & "Authorization Code : " & trxnResponse.AuthCode & Environment.NewLine

                    AuthorizationCode = trxnResponse.AuthCode
                    TransactionReference = trxnResponse.Pnref

                    AVSResponseCode = trxnResponse.IAVS
                    CVVResponseCode = ""
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    ProcessorResponseCode = trxnResponse.HostCode

                    'Get response message from host
                    If Not Resp.ExtendDataList Is Nothing Then
                        For Each item As ExtendData In Resp.ExtendDataList
                            If item.ParamName.ToLower() = "hostresp" Then
                                ProcessorResponseMessage = item.ParamValue
                                Exit For
                            End If
                        Next
                    End If

                    ' No AVS or CVV screen follows a manual authorization, so an approved response
                    ' here stays SUCCESS.
                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = ""
                        Dim strErrAction As String = ""
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & strErrmsg & Environment.NewLine & strErrAction
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                'Get fraud response
                fraudResponse = Resp.FraudResponse
                If fraudResponse IsNot Nothing Then
                    If Not String.IsNullOrEmpty(fraudResponse.PreFpsMsg) OrElse Not String.IsNullOrEmpty(fraudResponse.PostFpsMsg) Then
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Pre-Message) : " & fraudResponse.PreFpsMsg
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Post-Message) : " & fraudResponse.PostFpsMsg
                    End If
                End If

                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                    Exit Sub
                End If
            Else
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
        End Try
    End Sub
#End Region
#Region " Recurring Billing Transaction "
    ' Purpose of this transaction is to setup monthly bill for specific customer credit card
    Public Sub RecurringBillingTransaction() Implements IUniversalPaymentHandler.RecurringBillingTransaction
        ' Recur is created here and passed to FillValues. This is the only path that fills
        ' RecurringInfo; every other method passes Nothing for it.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim fraudResponse As FraudResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing
        Dim Recur As New RecurringInfo

        Try
            TransactionType = "RECURRING-BILLING"
            ' RECURRING-BILLING requires a valid expiry year, so when FillValues returns an empty
            ' string a card tender has been built for both branches below.
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Recur, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            Dim trans As RecurringTransaction
            If Action = "A" Then
                trans = New RecurringAddTransaction(User, Connection, Inv, Card, Recur, PayflowUtility.RequestId)
            Else
                trans = New RecurringTransaction(Action, Recur, User, Connection, Inv, Card, PayflowUtility.RequestId)
            End If

            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime

            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    ' The status is set before the recurring details are read. Without a
                    ' RecurringResponse, the status is still set, but the log holds only the lines
                    ' appended further down.
                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    Dim recurringResp As RecurringResponse = Resp.RecurringResponse
                    If Not recurringResp Is Nothing Then
                        ' This assignment replaces the log instead of appending to it, and
                        ' TransactionReference takes the recurring profile reference rather than
                        ' the gateway reference.
                        AuthorizationLog = "Result : " & trxnResponse.Result & Environment.NewLine & "Recurring Profile ID : " & recurringResp.ProfileId & Environment.NewLine & "Recurring Profile Reference : " & recurringResp.RPRef & Environment.NewLine & "Transaction Result : " & recurringResp.TrxResult & Environment.NewLine & "Transaction Resopnse : " & trxnResponse.RespMsg & Environment.NewLine & "Transaction Message : " & recurringResp.TrxRespMsg & Environment.NewLine & "Authorization Code : " & trxnResponse.AuthCode & Environment.NewLine & "AVS Address : " & trxnResponse.AVSAddr & Environment.NewLine & "AVS Zip : " & trxnResponse.AVSZip & Environment.NewLine & "IAVS = " & trxnResponse.IAVS & Environment.NewLine & "CVV2 Match = " & trxnResponse.CVV2Match
                        AuthorizationCode = trxnResponse.AuthCode
                        TransactionReference = recurringResp.RPRef

                        AVSResponseCode = trxnResponse.IAVS
                        CVVResponseCode = ""
                        ResponseCode = trxnResponse.Result
                        ResponseMessage = trxnResponse.RespMsg
                        ' The duplicate note is joined to ResponseMessage with no separator; for
                        ' example, "Approved" becomes "ApprovedDuplicate Transaction (DUPLICATE) =
                        ' Not a Duplicate Transaction". Because this makes the message non-empty,
                        ' any failed response that carries recurring data takes the XML lookup
                        ' path below.
                        If trxnResponse.Duplicate = "1" Then
                            AuthorizationLog = AuthorizationLog & Environment.NewLine & "Duplicate Transaction (DUPLICATE) = " & "Duplicate Transaction"
                            ResponseMessage = trxnResponse.RespMsg & "Duplicate Transaction (DUPLICATE) = " & "Duplicate Transaction"
                        Else
                            AuthorizationLog = AuthorizationLog & Environment.NewLine & "Duplicate Transaction (DUPLICATE) = " & "Not a Duplicate Transaction"
                            ResponseMessage = trxnResponse.RespMsg & "Duplicate Transaction (DUPLICATE) = " & "Not a Duplicate Transaction"
                        End If
                    End If
                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = String.Empty
                        Dim strErrAction As String = String.Empty
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        If (Not String.IsNullOrEmpty(strErrmsg)) Then
                            AuthorizationLog &= Environment.NewLine & strErrmsg
                            ResponseMessage = strErrmsg
                        End If
                        If (Not String.IsNullOrEmpty(strErrAction)) Then
                            AuthorizationLog &= Environment.NewLine & strErrAction
                            ResponseMessage = strErrmsg & Environment.NewLine & strErrAction
                        End If
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                'Get fraud response
                fraudResponse = Resp.FraudResponse
                ' Unlike the card methods, both fraud lines are logged whenever a fraud response
                ' object exists, even when both messages are empty.
                If Not fraudResponse Is Nothing Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Pre-Message) : " & fraudResponse.PreFpsMsg
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Post-Message) : " & fraudResponse.PostFpsMsg
                End If

                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                    Exit Sub
                End If
            Else
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
        End Try
    End Sub
#End Region
#Region " Void Authorized Transaction "
    ' Purpose of this transaction is to void previous authorization request
    Public Sub VoidAuthorizedTransaction() Implements IUniversalPaymentHandler.VoidAuthorizedTransaction
        ' Voids the authorization named by _AuthReference, which must have been set through
        ' AuthReference or by CustomerProfileTransaction before this call.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing

        Try
            ' VOID-PRE-SALE may omit the expiry year. Any card tender FillValues builds is not
            ' passed to the VoidTransaction; only the reference, credentials, connection and
            ' invoice are sent.
            TransactionType = "VOID-PRE-SALE"
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            Dim trans As VoidTransaction = New VoidTransaction(_AuthReference, User, Connection, Inv, PayflowUtility.RequestId)

            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime
            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine

                    ' A void captures only the reference, code and message. AuthorizationCode and
                    ' the AVS/CVV fields keep the values from the previous call on this instance.
                    TransactionReference = trxnResponse.Pnref
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    ' A failed void leaves TransactionStatus at FAILED, and that is the status
                    ' CustomerProfileTransaction reports once it returns.
                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = ""
                        Dim strErrAction As String = ""
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & strErrmsg & Environment.NewLine & strErrAction
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                ' Voids have no fraud section; only the status summary and any SDK context errors
                ' are added after the gateway fields.
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                    Exit Sub
                End If
            Else
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
        End Try
    End Sub
#End Region
#Region " CustomerProfile Transaction "
    ' Purpose of this transaction is to authorize $1 and void it right away
    Public Sub CustomerProfileTransaction() Implements IUniversalPaymentHandler.CustomerProfileTransaction
        ' Verifies a card or a stored profile by authorizing a fixed amount of 1 in the merchant
        ' currency, overwriting the caller's amount, and then voiding that authorization when it
        ' succeeds.
        TransactionAmount = 1

        If Not String.IsNullOrEmpty(OriginalTransactionReference) Then
            'If OriginalTransactionReference startsWith PROFILE then its with profile ID...
            If OriginalTransactionReference.StartsWith("PROFILE") = True Then
                ' For example, "PROFILEabc" gives ProfileID "abc". Replace removes every
                ' occurrence of the text, not only the prefix. ReferenceTransactionType is not set
                ' here, so the caller's value picks the reference code.
                ProfileID = OriginalTransactionReference.Replace("PROFILE", String.Empty)
                ReferenceTransaction()
            Else
                AuthorizeTransaction()
            End If
        Else
            AuthorizeTransaction()
        End If

        ' Only an approved result is voided, and the void uses the reference just returned. When
        ' the void gets a transaction response, TransactionReference then holds the void's own
        ' reference.
        If TransactionStatus = "SUCCESS" Then
            _AuthReference = TransactionReference
            'Void the transaction
            VoidAuthorizedTransaction()
        End If
        ' ProfileID ends up as whatever reference the last call left: the void's reference when a
        ' void ran and answered, or otherwise the authorization or reference-transaction
        ' reference.
        ProfileID = TransactionReference
    End Sub
#End Region
#Region " Reference Transaction "
    ' For subsequent transactions after creating profile in VeriSign system. 
    ' Use existing profile for VERISIGN instead of existing credit card number
    Public Sub ReferenceTransaction() Implements IUniversalPaymentHandler.ReferenceTransaction
        ' Charges, credits or authorizes against a stored profile. REFERENCE-TRANSACTION may omit
        ' the expiry year, so a profile can be used with no card data at all.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim CC As CreditCard = Nothing
        Dim Card As CardTender = Nothing
        Dim eCheck As CheckTender = Nothing
        Dim Resp As Response = Nothing
        Dim transType As String
        Dim trxnResponse As TransactionResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim User As UserInfo = Nothing

        Try
            TransactionType = "REFERENCE-TRANSACTION"
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, CC, Card, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            If ReferenceTransactionType = "SALE" Then
                transType = "S"
            ElseIf ReferenceTransactionType = "CREDIT" Then
                transType = "C"
            Else
                transType = "A"
            End If

            Dim trans As ReferenceTransaction
            ' With no card, a BaseTender built from code "C" and no payment object is passed. When
            ' new card data is present, it is sent together with the profile reference.
            If Card Is Nothing Then
                trans = New ReferenceTransaction(transType, ProfileID, User, Connection, Inv, New BaseTender("C", Nothing), PayflowUtility.RequestId)
            Else
                trans = New ReferenceTransaction(transType, ProfileID, User, Connection, Inv, Card, PayflowUtility.RequestId)
            End If

            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing
            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime
            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine & "Authorization Code : " & trxnResponse.AuthCode & Environment.NewLine & "AVS Address : " & trxnResponse.AVSAddr & Environment.NewLine & "AVS Zip : " & trxnResponse.AVSZip & Environment.NewLine & "IAVS = " & trxnResponse.IAVS & Environment.NewLine & "CVV2 Match = " & trxnResponse.CVV2Match

                    AuthorizationCode = trxnResponse.AuthCode
                    TransactionReference = trxnResponse.Pnref

                    If Not String.IsNullOrEmpty(trxnResponse.IAVS) AndAlso trxnResponse.IAVS = "Y" Then
                        AVSResponseCode = trxnResponse.IAVS
                    Else
                        AVSResponseCode = trxnResponse.AVSAddr
                    End If
                    ZIPResponseCode = trxnResponse.AVSZip
                    CVVResponseCode = trxnResponse.CVV2Match
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    ProcessorResponseCode = trxnResponse.HostCode

                    'Get response message from host
                    If Not Resp.ExtendDataList Is Nothing Then
                        For Each item As ExtendData In Resp.ExtendDataList
                            If item.ParamName.ToLower() = "hostresp" Then
                                ProcessorResponseMessage = item.ParamValue
                                Exit For
                            End If
                        Next
                    End If

                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    If TransactionStatus = "FAILED" AndAlso Not String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = String.Empty
                        Dim strErrAction As String = String.Empty
                        GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                        If (Not String.IsNullOrEmpty(strErrmsg)) Then
                            AuthorizationLog &= Environment.NewLine & strErrmsg
                            ResponseMessage = strErrmsg
                        End If
                        If (Not String.IsNullOrEmpty(strErrAction)) Then
                            AuthorizationLog &= Environment.NewLine & strErrAction
                            ResponseMessage = strErrmsg & Environment.NewLine & strErrAction
                        End If
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                Dim fraudResponse As FraudResponse = Resp.FraudResponse
                If fraudResponse IsNot Nothing Then
                    If Not String.IsNullOrEmpty(fraudResponse.PreFpsMsg) OrElse Not String.IsNullOrEmpty(fraudResponse.PostFpsMsg) Then
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Pre-Message) : " & fraudResponse.PreFpsMsg
                        AuthorizationLog = AuthorizationLog & Environment.NewLine & "Fraud response (Post-Message) : " & fraudResponse.PostFpsMsg
                    End If
                End If

                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(Resp)
                Dim ctx1 As Context = Resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                End If

                ' Only the AVS screen runs for reference transactions; there is no CVV screen on
                ' this path.
                If TransactionStatus = "SUCCESS" Then
                    AuthorizeAVS(trxnResponse)
                End If
                If TransactionStatus = "SUCCESS" Then
                    Exit Sub
                End If
            Else
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            CC = Nothing
            Card = Nothing
        End Try
    End Sub
#End Region
#Region " Inquiry Transaction "
    ' For Inquiring the status of transaction from VeriSign
    Public Sub InquiryTransaction() Implements IUniversalPaymentHandler.InquiryTransaction
        ' Looks up an earlier transaction by OriginalTransactionReference. Only merchant
        ' credentials and the connection are needed, so FillValues and TransactionType are not
        ' involved.
        Dim Connection As PayflowConnectionData = Nothing
        Dim Resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim User As UserInfo = Nothing
        Dim Inv As New Invoice

        Try
            AuthorizationLog = FillMerchantAndConnection(User, Connection)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            Dim trans As InquiryTransaction = New InquiryTransaction(OriginalTransactionReference, User, Connection, PayflowUtility.RequestId)

            trans.Verbosity = "HIGH"
            Resp = trans.SubmitTransaction()
            trans = Nothing
            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime
            If Not Resp Is Nothing Then
                trxnResponse = Resp.TransactionResponse
                If Not trxnResponse Is Nothing Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine & "Authorization Code : " & trxnResponse.AuthCode & Environment.NewLine & "AVS Address : " & trxnResponse.AVSAddr & Environment.NewLine & "AVS Zip : " & trxnResponse.AVSZip & Environment.NewLine & "IAVS = " & trxnResponse.IAVS & Environment.NewLine & "CVV2 Match = " & trxnResponse.CVV2Match

                    AuthorizationCode = trxnResponse.AuthCode
                    ' The inquiry copies the CVV result into its property but not the AVS results,
                    ' even though both are logged.
                    TransactionReference = trxnResponse.Pnref

                    CVVResponseCode = trxnResponse.CVV2Match
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg

                    ' A non-zero Result marks FAILED only when GetStatus returns non-empty text
                    ' other than "Transaction Successful."; in every other case TransactionStatus
                    ' keeps its earlier value.
                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        If Not String.IsNullOrEmpty(PayflowUtility.GetStatus(Resp)) AndAlso PayflowUtility.GetStatus(Resp) <> "Transaction Successful." Then
                            TransactionStatus = "FAILED"
                        End If
                    End If
                Else
                    ' This text is logged when the response has no transaction part. A missing
                    ' response object logs nothing.
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Credit Card Transaction failed due to unknown error."
                End If

            End If
        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
        End Try
    End Sub
#End Region
#Region " eCheck Transaction "
    ' To authorize and capture checking account amount at the same time
    Public Sub eCheckTransaction() Implements IUniversalPaymentHandler.eCheckTransaction
        ' Runs an eCheck sale in two gateway steps, an authorization and then a delayed capture,
        ' and voids the authorization when the capture does not return success.
        Dim User As UserInfo = Nothing
        Dim Connection As PayflowConnectionData = Nothing
        Dim Inv As New Invoice
        Dim Bill As New BillTo
        Dim eCheck As CheckTender = Nothing
        Dim resp As Response = Nothing
        Dim trxnResponse As TransactionResponse = Nothing
        Dim CustInfo As New CustomerInfo
        Dim ProcessorMessage As String = String.Empty

        Try
            TransactionType = "ECHECK"
            ' Unlike the card methods, the log and status are cleared first, so an early exit
            ' leaves the status empty rather than holding a previous call's value.
            AuthorizationLog = String.Empty
            TransactionStatus = String.Empty
            ' Nothing is passed for CC and Card, so only the check tender comes back. ECHECK also
            ' makes FillValues drop the bill-to names, send a digits-only phone and send an amount
            ' with no currency.
            AuthorizationLog = FillValues(User, Connection, Inv, Bill, Nothing, Nothing, CustInfo, Nothing, eCheck)
            If AuthorizationLog <> "" Then
                Exit Sub
            End If
            Dim startTime As Date = Now
            Dim trans As New AuthorizationTransaction(User, Connection, Inv, eCheck, PayflowUtility.RequestId)
            ' The AUTHTYPE "I" pair is added as extended data before submission; the sale is then
            ' completed by the separate capture below.
            trans.AddToExtendData(New ExtendData("AUTHTYPE", "I"))
            trans.Verbosity = "HIGH"

            resp = trans.SubmitTransaction()
            trans = Nothing

            Dim endTime As Date = Now
            Dim dt As TimeSpan = endTime.Subtract(startTime)
            AuthorizationTimeTaken = String.Concat(dt.TotalSeconds.ToString("0.000000"), " sec")
            AuthorizationTime = endTime

            If resp IsNot Nothing Then
                trxnResponse = resp.TransactionResponse
                If trxnResponse IsNot Nothing Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Result : " & trxnResponse.Result & Environment.NewLine & "PN Reference : " & trxnResponse.Pnref & Environment.NewLine & "Response Message : " & trxnResponse.RespMsg & Environment.NewLine & "Host Code : " & trxnResponse.HostCode
                    TransactionReference = trxnResponse.Pnref
                    ' For eCheck, the host code rather than the gateway auth code is stored as
                    ' AuthorizationCode.
                    AuthorizationCode = trxnResponse.HostCode

                    'Get custom parameters
                    If Not resp.ExtendDataList Is Nothing Then
                        For Each item As ExtendData In resp.ExtendDataList
                            ' Every extended-data pair is logged with its name lowered and then
                            ' title-cased, so HOSTRESP appears as "Hostresp". The hostresp value
                            ' is remembered, the last one winning, and it is preferred over the
                            ' gateway message.
                            AuthorizationLog = AuthorizationLog & Environment.NewLine & CultureInfo.CurrentCulture.TextInfo.ToTitleCase(item.ParamName.ToLower()) & " : " & item.ParamValue
                            If item.ParamName.ToLower() = "hostresp" Then
                                ProcessorMessage = item.ParamValue
                            End If
                        Next
                    End If

                    ResponseCode = trxnResponse.Result
                    If String.IsNullOrEmpty(ProcessorMessage) Then
                        ResponseMessage = trxnResponse.RespMsg
                    Else
                        ResponseMessage = ProcessorMessage
                    End If
                    If trxnResponse.Result = 0 Then
                        TransactionStatus = "SUCCESS"
                    Else
                        TransactionStatus = "FAILED"
                    End If

                    ' Unlike the card methods, the XML lookup here fills in a missing message
                    ' instead of replacing an existing one. Either way the method returns without
                    ' attempting a capture.
                    If TransactionStatus = "FAILED" AndAlso String.IsNullOrEmpty(ResponseMessage) Then
                        Dim strErrmsg As String = String.Empty
                        Dim strErrAction As String = String.Empty
                        If String.IsNullOrEmpty(ProcessorMessage) Then
                            GetMessage(trxnResponse.Result, strErrmsg, strErrAction)
                            If (Not String.IsNullOrEmpty(strErrmsg)) Then
                                AuthorizationLog &= Environment.NewLine & strErrmsg
                                ResponseMessage = strErrmsg
                            End If
                            If (Not String.IsNullOrEmpty(strErrAction)) Then
                                AuthorizationLog &= Environment.NewLine & strErrAction
                                ResponseMessage = strErrmsg & Environment.NewLine & strErrAction
                            End If
                        Else
                            ResponseMessage = ProcessorMessage
                        End If
                        Exit Sub  'DO NOT PROCESS FURTHER, TRANSACTION IS REJECTED
                    End If
                End If

                ' A response with no transaction part still reaches this summary; only a missing
                ' response object skips it.
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Status Message :" & PayflowUtility.GetStatus(resp)
                Dim ctx1 As Context = resp.TransactionContext
                If ctx1 IsNot Nothing And ctx1.getErrorCount() > 0 Then
                    AuthorizationLog = AuthorizationLog & Environment.NewLine & "Transaction Errors (SDK) : " & ctx1.ToString()
                    If ResponseMessage = "" Then
                        ResponseMessage = ctx1.ToString()
                    End If
                End If

                ' An approved authorization is followed at once by a delayed capture against
                ' TransactionReference. A false result marks the sale FAILED and triggers a void
                ' of the authorization.
                If TransactionStatus = "SUCCESS" Then
                    Dim retVal As Boolean = CaptureEcheck(User, Connection)
                    If retVal = False Then
                        'THIS SHOULD really be impossible, but the api's suggest there's a chance of it, so we should handle it anyway.
                        'the transaction is disputed and funds are not being transferred.
                        TransactionStatus = "FAILED"
                        ' The void uses TransactionReference, which still holds the
                        ' authorization's reference because CaptureEcheck does not change it. The
                        ' void's own result only adds to the log and, on failure, to the response
                        ' fields.
                        VoidEcheck(User, Connection)
                        ' After a failing capture response, ResponseMessage already holds the
                        ' capture's text. When the capture got no response and the authorization
                        ' message was "approved" in any letter case, a fixed capture-failure text
                        ' replaces it.
                        If ResponseMessage.ToLower() = "approved" Then
                            ResponseMessage = "Delayed Capture Failed"
                        End If

                    End If
                End If
            Else
                ' Only a missing response object reaches this text.
                AuthorizationLog = AuthorizationLog & Environment.NewLine & "eCheck Sale Transaction failed due to unknown error."
            End If

        Catch ex As Exception
            AuthorizationLog = AuthorizationLog & Environment.NewLine & ex.Message
        Finally
            User = Nothing
            Connection = Nothing
            Inv = Nothing
            Bill = Nothing
            eCheck = Nothing
        End Try
    End Sub
#End Region

#Region " Account Verification Transaction"
    ''' <summary>
    ''' Purpose of this transaction is to verify the validity of a credit card or Bank card w/o processing an actual authorization.
    ''' </summary>
    Public Sub AccountVerificationTransaction() Implements IUniversalPaymentHandler.AccountVerificationTransaction
        ' Follows the same routing as CustomerProfileTransaction but with an amount of 0. No void
        ' follows, and ProfileID is left as the stripped reference or as its previous value.
        TransactionAmount = 0

        If Not String.IsNullOrEmpty(OriginalTransactionReference) Then
            'If OriginalTransactionReference startsWith PROFILE then its with profile ID...
            If OriginalTransactionReference.StartsWith("PROFILE") = True Then
                ProfileID = OriginalTransactionReference.Replace("PROFILE", String.Empty)
                ReferenceTransaction()
            Else
                AuthorizeTransaction()
            End If
        Else
            AuthorizeTransaction()
        End If
    End Sub
#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Returns an empty string on success or an error message, assigning User and Connection
    ''' through ByRef. The defaults it writes into Vendor, Partner and TransactionTimeOut stay on
    ''' the instance for later calls.
    ''' </summary>
    Private Function FillMerchantAndConnection(ByRef User As UserInfo, ByRef Connection As PayflowConnectionData) As String
        Try
            ' Set Vendor same as username, if Vendor is not specified in the configuration file
            If (String.IsNullOrEmpty(Me.Vendor)) Then
                ' Vendor falls back to the merchant logon only when configuration supplied none.
                Me.Vendor = Me.MerchantLogon
            End If
            ' Set Partner as VeriSign (credentials will determine correct PayPal Partner)
            ' Contact the VeriSign reseller who provided your merchant account to get the correct
            ' Partner value to use (not all resellers use the default of PayPal)
            If (String.IsNullOrEmpty(Me.Partner)) Then
                Me.Partner = "VeriSign"
            End If
            User = New UserInfo(Me.MerchantLogon, Me.Vendor, Me.Partner, Me.MerchantPassword)
            ' The timeout text is parsed with CDbl: "30" or "60" becomes 120, while "90" stays 90.
            ' Empty or non-numeric text throws and is returned as the error message.
            If (CDbl(Me.TransactionTimeOut) <= 60) Then
                Me.TransactionTimeOut = 120
            End If
            ' A proxy URL selects the full constructor, which then needs numeric host and proxy
            ' ports. Without a proxy, an empty host port selects the URL-only constructor, and the
            ' timeout is not passed at all.
            If (String.IsNullOrEmpty(Me.ProxyURL) = False) Then
                Connection = New PayflowConnectionData(Me.HostURL, CInt(Me.HostPort), CInt(Me.TransactionTimeOut), Me.ProxyURL, CInt(Me.ProxyPort), Me.ProxyUser, Me.ProxyPassword)
            Else
                If (String.IsNullOrEmpty(Me.HostPort) = False) Then
                    Connection = New PayflowConnectionData(Me.HostURL, CInt(Me.HostPort), CInt(Me.TransactionTimeOut))
                Else
                    Connection = New PayflowConnectionData(Me.HostURL)
                End If
            End If
        Catch ex As Exception
            Return "Error in FillMerchantAndConnection() :" & ex.Message
        End Try
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the request objects. On success it returns an empty string and leaves the ByRef
    ''' objects filled; on any problem it returns text, which callers put into AuthorizationLog as
    ''' their reason not to submit. Inv, Bill and CustInfo must already exist. RecInfo is filled
    ''' only when passed, eCheck only for ECHECK, and CC and Card only for other types that have an
    ''' expiry year.
    ''' </summary>
    Private Function FillValues(ByRef User As UserInfo, ByRef Connection As PayflowConnectionData, ByRef Inv As Invoice, ByRef Bill As BillTo, ByRef CC As CreditCard, ByRef Card As CardTender, ByRef CustInfo As CustomerInfo, ByRef RecInfo As RecurringInfo, ByRef eCheck As CheckTender) As String
        Try
            Dim Msg As String = FillMerchantAndConnection(User, Connection)
            If Not String.IsNullOrEmpty(Msg) Then
                Return Msg
            End If
            If TransactionType = "ECHECK" Then
                ' eCheck amounts are sent as single-precision values with no currency code. All
                ' other amounts use the decimal value with the configured merchant currency.
                Inv.Amt = New PayPal.Payments.DataObjects.Currency(CSng(Me.TransactionAmount))
            Else
                Inv.Amt = New PayPal.Payments.DataObjects.Currency(Me.TransactionAmount, Me.MerchantCurrency)
            End If

            Inv.PoNum = Me.CalnenixOrderNoReference
            Inv.InvNum = Me.CalnenixReferenceCode
            Inv.CustRef = Me.CalnenixCustomerIDReference
            Inv.Comment1 = Me.CalnenixReferenceCode
            If TransactionType <> "ECHECK" Then
                Bill.BillToFirstName = Me.CustomerFirstName
                Bill.BillToLastName = Me.CustomerLastName
            End If

            Bill.BillToStreet = Me.CustomerStreetLine1
            Bill.BillToStreet2 = Me.CustomerStreetLine2
            Bill.BillToCity = Me.CustomerCity
            Bill.BillToState = Me.CustomerState
            Bill.BillToZip = Me.CustomerPostalCode
            Bill.BillToEmail = Me.CustomerEMail
            Bill.BillToHomePhone = Me.CustomerPhone
            Bill.BillToCountry = Me.CustomerCountry
            Inv.BillTo = Bill

            CustInfo.CustIP = Me.ServerIPAddress
            CustInfo.CustId = CalnenixCustomerIDReference
            Inv.CustomerInfo = CustInfo

            If TransactionType = "ECHECK" Then
                ' Non-digits are stripped from the phone for eCheck, so "(12) 345-678" becomes
                ' "12345678"; the home-phone field keeps the original text. A Nothing phone makes
                ' Regex.Replace throw, and the error comes back as the returned message.
                Bill.BillToPhone = System.Text.RegularExpressions.Regex.Replace(Me.CustomerPhone, "[^\d]", String.Empty)


                Dim chkPayment As CheckPayment = Nothing
                ' Routing and account numbers are joined with no separator, and the writer name
                ' joins first and last name with no space between them.
                chkPayment = New CheckPayment(Me.RoutingNumber + Me.AccountNumber)
                ' check writer is 26-character string
                chkPayment.Name = Me.CustomerFirstName + Me.CustomerLastName


                ' construct CheckTender
                eCheck = New CheckTender(chkPayment)

                eCheck.ChkNum = Me.CheckNumber
                eCheck.ChkType = Me.CheckType

                eCheck.DL = Me.DriverLicenseStateCode + Me.DriverLicenseNumber

                eCheck.SS = Me.SSN
            Else
                ' Worked cases: "2031" becomes "31" on the property itself, "31" passes, and "031"
                ' is rejected. Empty is rejected except for the four listed follow-up types, which
                ' get no card. A Nothing year throws on Length and is returned as the error
                ' message.
                If CreditCardExpYear.Length = 4 Then
                    CreditCardExpYear = CreditCardExpYear.Substring(2, 2)
                ElseIf CreditCardExpYear.Length = 0 Then
                    If TransactionType = "SALE" OrElse TransactionType = "VOID-PRE-SALE" OrElse TransactionType = "CREDIT" OrElse TransactionType = "REFERENCE-TRANSACTION" Then
                        'Dont throw error now, But it will be throwed by payment handler
                    Else
                        Return "Invalid expiration year :" & CreditCardExpYear
                    End If
                ElseIf CreditCardExpYear.Length <> 2 Then
                    Return "Invalid expiration year :" & CreditCardExpYear
                End If
                If Not String.IsNullOrEmpty(CreditCardExpYear) Then


                    Try
                        ' Month and year are joined as text with no padding, so "07" and "31" give
                        ' "0731" while "7" gives "731". The Finally block clears the number even
                        ' when the constructor throws.
                        CC = New CreditCard(Me.CreditCardNumber, Me.CreditCardExpMonth & Me.CreditCardExpYear)
                    Finally
                        CreditCardNumber = Nothing
                    End Try
                    Try
                        CC.Cvv2 = Me.CreditCardCVV
                    Finally
                        CreditCardCVV = Nothing
                    End Try

                    Card = New CardTender(CC)

                End If
            End If

            If RecInfo IsNot Nothing Then
                RecInfo.ProfileName = Me.ProfileName
                ' InstallmentBeginDate is parsed back from its stored text and then formatted as
                ' two-digit month, two-digit day and four-digit year.
                RecInfo.Start = InstallmentBeginDate.ToString("MMddyyyy")
                RecInfo.PayPeriod = Me.PayPeriod
                RecInfo.Term = Me.Term
                RecInfo.OptionalTrx = Me.OptinalTransaction
                If Me.OptinalTransaction = "S" Then
                    RecInfo.OptionalTrxAmt = New PayPal.Payments.DataObjects.Currency(Me.OptinalTransactionAmount, Me.TransactionCurrency)
                End If

            End If

        Catch ex As Exception
            Return "Error in FillValues() :" & ex.Message
        End Try
        Return ""
    End Function

    'Gets Error Message from XML File
    Private Sub GetMessage(ByRef errCode As String, ByRef ErrMsg As String, ByRef ErrAction As String)
        ' Reads the XML error table from the application base directory on every call and selects
        ' rows of its first table by ErrorCode. The last matching row wins. With no match,
        ' ErrAction is empty and ErrMsg keeps the caller's value, which every caller sets to
        ' empty. A missing file throws, and the callers' Catch blocks turn that into a log line.
        Dim Dset As New DataSet
        Dset.ReadXml(IO.Path.Combine(System.AppDomain.CurrentDomain.BaseDirectory, "VeriSignError.xml"))
        Dim dRow As DataRow
        ErrAction = ""
        For Each dRow In Dset.Tables(0).Select("ErrorCode='" + errCode + "'")
            ErrMsg = CStr(dRow("ErrorMessage"))
            ErrAction = CStr(dRow("Action"))
        Next
        If ErrAction <> "" Then
            ' A found action is prefixed with "Possible Action : " so callers can append it
            ' directly under the message.
            ErrAction = "Possible Action : " + ErrAction
        End If
    End Sub
    ' Private function used to get paymenthandler paramters in hashtable
    Private Sub SetPaymentHandlerProperties(ByVal htPaymentHandler As Hashtable)
        ' Reads the handler settings by key, where a missing key yields an empty string. Any
        ' exception is rethrown as an ApplicationException carrying the original message.
        Try
            Me.PaymentHandlerServer = GetParameterValueFromHashTable(htPaymentHandler, "PAYMENT HANDLER SERVER")
            Me.ProxyURL = GetParameterValueFromHashTable(htPaymentHandler, "PROXY URL")
            Me.ProxyUser = GetParameterValueFromHashTable(htPaymentHandler, "PROXY LOGON")
            Me.ProxyPassword = GetParameterValueFromHashTable(htPaymentHandler, "PROXY PASSWORD")
            If (String.IsNullOrEmpty(Me.ProxyPassword) = False) Then
                ' The stored proxy password is decrypted once here and kept decrypted for the life
                ' of the instance.
                Me.ProxyPassword = Encryption.Decrypt(Me.ProxyPassword)
            End If
            Me.ProxyPort = GetParameterValueFromHashTable(htPaymentHandler, "PROXY PORT")
            Me.TransactionTimeOut = GetParameterValueFromHashTable(htPaymentHandler, "TRANSACTION TIMEOUT")
            Me.RejectedAVSCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_AVS_RESULT_CODES")
            Me.RejectedCVVCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_CVV_RESULT_CODES")
            Me.RejectedZipErrorCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_ZIP_RESULT_CODES")
            ' A server setting of TEST in any letter case switches to the test host keys. Any
            ' other value, including empty, uses the live keys.
            If (Me.PaymentHandlerServer.ToUpper() = "TEST") Then
                Me.HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL TEST")
                Me.HostPort = GetParameterValueFromHashTable(htPaymentHandler, "HOST PORT TEST")
            Else
                Me.HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL")
                Me.HostPort = GetParameterValueFromHashTable(htPaymentHandler, "HOST PORT")
            End If
        Catch ex As Exception
            Throw New ApplicationException("Error in SetPaymentHandlerProperties :" + ex.Message)
        End Try
    End Sub
    ' Private function used to get merchant paramters in hashtable
    Private Sub SetMerchantProperties(ByVal htMerchant As Hashtable)
        ' Uses the same key lookup and exception wrapping as the handler settings. The merchant
        ' password is decrypted once here when present.
        Try
            Me.Vendor = GetParameterValueFromHashTable(htMerchant, "VENDOR")
            Me.Partner = GetParameterValueFromHashTable(htMerchant, "PARTNER")

            Me.MerchantPassword = GetParameterValueFromHashTable(htMerchant, "MERCHANT PASSWORD")
            If (String.IsNullOrEmpty(Me.MerchantPassword) = False) Then
                Me.MerchantPassword = Encryption.Decrypt(Me.MerchantPassword)
            End If
            Me.MerchantCurrency = GetParameterValueFromHashTable(htMerchant, "CURRENCY")
            ' The three Ignore flags are compared with "N" by the screening methods; any other
            ' value, including empty, turns that screen off.
            Me.IgnoreAVS = GetParameterValueFromHashTable(htMerchant, "IGNORE_AVS")
            Me.IgnoreCVV = GetParameterValueFromHashTable(htMerchant, "IGNORE_CVV")
            Me.IgnoreZIP = GetParameterValueFromHashTable(htMerchant, "IGNORE_ZIP")
            Me.CcpAuthHoldPeriod = GetParameterValueFromHashTable(htMerchant, "CCP_AUTH_HOLD_PERIOD")
            Me.ForceRefund = GetParameterValueFromHashTable(htMerchant, "FORCED REFUND")
        Catch ex As Exception
            Throw New ApplicationException("Error in SetMerchantProperties :" + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Tries the exact key, then the key with spaces turned into underscores, then with underscores
    ''' turned into spaces, so "HOST URL TEST" also matches "HOST_URL_TEST". Matching uses the
    ''' table's own comparer. With no match it returns an empty string; a key that is present with a
    ''' null value returns Nothing.
    ''' </summary>
    Private Function GetParameterValueFromHashTable(ByVal Table As Hashtable, ByVal ParameterName As String) As String
        If (Table.ContainsKey(ParameterName) = True) Then
            Return CType(Table(ParameterName), String)
        ElseIf (ParameterName.Contains(" ") = True) AndAlso (Table.ContainsKey(ParameterName.Replace(" ", "_")) = True) Then
            Return CType(Table(ParameterName.Replace(" ", "_")), String)
        ElseIf (ParameterName.Contains("_") = True) AndAlso (Table.ContainsKey(ParameterName.Replace("_", " ")) = True) Then
            Return CType(Table(ParameterName.Replace("_", " ")), String)
        End If
        Return String.Empty
    End Function
    ' Private function used to authorize AVS response code returned from the authorized transaction
    Private Sub AuthorizeAVS(ByVal TrxnResponse As TransactionResponse)
        ' Collects a tag for each failed check in one string and rewrites status and message only
        ' when a tag was added. It never sets SUCCESS, so it can only downgrade an approved
        ' response.
        Dim AVS As String = String.Empty

        ' The ZIP result is compared against the ZIP list, the address result against the AVS
        ' list. Contains is a substring test on the raw setting, so a list such as "NX" also
        ' rejects "N". An empty list rejects nothing.
        If Me.IgnoreZIP = "N" Then
            ' For example, a ZIP list of "N,X" with a ZIP result of "X" adds "ZIP". An empty ZIP
            ' result never adds a tag.
            If (String.IsNullOrEmpty(TrxnResponse.AVSZip) = False) AndAlso (Me.RejectedZipErrorCodes.Contains(TrxnResponse.AVSZip.ToString()) = True) Then
                AVS &= "ZIP"
            End If
        End If

        If Me.IgnoreAVS = "N" Then
            If (String.IsNullOrEmpty(TrxnResponse.AVSAddr) = False) AndAlso (Me.RejectedAVSCodes.Contains(TrxnResponse.AVSAddr.ToString()) = True) Then
                AVS &= "ADDR"
            End If
        End If

        ' With both tags the combined text is used; otherwise the ZIP-only or address-only text is
        ' chosen. Each is appended to the same opening sentence.
        If String.IsNullOrEmpty(AVS) = False Then
            Me.TransactionStatus = "FAILED"
            Me.ResponseMessage = "Your Credit Card cannot be charged at this time. "
            If (AVS.Contains("ZIP") = True) AndAlso (AVS.Contains("ADDR") = True) Then
                Me.ResponseMessage = Me.ResponseMessage & "You may have left the street address and postal code blank. Please try again making sure you entered correct street address and postal code. "
            ElseIf (AVS.Contains("ZIP") = True) Then
                Me.ResponseMessage = Me.ResponseMessage & "You may have left the postal code blank. Please try again making sure you entered correct postal code. "
            ElseIf (AVS.Contains("ADDR") = True) Then
                Me.ResponseMessage = Me.ResponseMessage & "You may have left the street address blank. Please try again making sure you entered correct street address. "
            End If
        End If
    End Sub
    ' Private function used to authorize CVV response code returned from the authorized transaction
    Private Sub AuthorizeCVV(ByVal TrxnResponse As TransactionResponse)
        ' The literal "NULL" is compared when no CVV2 match value came back, so listing NULL among
        ' the rejected codes fails cards that returned no CVV result.
        Dim CVV As String = "NULL"
        Dim cvvList As List(Of String) = New List(Of String)()

        If Me.IgnoreCVV = "N" Then
            If (String.IsNullOrEmpty(TrxnResponse.CVV2Match) = False) Then
                CVV = TrxnResponse.CVV2Match.ToUpper()
            End If

            ' The list is upper-cased, split on commas and each entry trimmed before comparison,
            ' so "n, u" yields "N" and "U" and a response of "u" is rejected. An empty list yields
            ' one empty entry, which matches nothing because CVV is never empty here.
            cvvList = Me.RejectedCVVCodes.ToUpper().Split(CChar(",")).ToList()
            If (cvvList.Exists(Function(x) x.Trim() = CVV) = True) Then
                Me.TransactionStatus = "FAILED"
                Me.ResponseMessage = "Your Credit Card cannot be charged at this time. You may have left the CVV2 number blank. Please try again making sure you entered the correct CVV2 number."
            End If
        End If
    End Sub

    ' Private function used to remove the echeck transaction
    Private Function VoidEcheck(ByVal User As UserInfo, ByVal Connection As PayflowConnectionData) As Boolean
        ' Sends a reference transaction with code "V" against TransactionReference, using an empty
        ' check payment as tender and an empty invoice. The function-name variable defaults to
        ' False, so a missing response or transaction part returns False, and only Result 0
        ' returns True. On failure, the void's code and message overwrite ResponseCode and
        ' ResponseMessage.
        Dim Inv As New Invoice
        Dim eCheck As New CheckPayment("")
        Dim cCheck As New CheckTender(eCheck)


        Dim trans As New ReferenceTransaction("V", TransactionReference, User, Connection, Inv, cCheck, PayflowUtility.RequestId)
        Dim Resp As Response = trans.SubmitTransaction()
        If Not Resp Is Nothing Then

            Dim trxnResponse As TransactionResponse = Resp.TransactionResponse
            If Not trxnResponse Is Nothing Then
                'AVS not returned
                If trxnResponse.Result = 0 Then
                    VoidEcheck = True
                    AuthorizationLog &= " Void Successful. Void Transaction Reference: " & trxnResponse.Pnref & Environment.NewLine
                Else
                    VoidEcheck = False
                    AuthorizationLog &= " Void Failed. Void Transaction Reference: " & trxnResponse.Pnref & " Error Code: " & trxnResponse.Result & " Message: " & trxnResponse.RespMsg & Environment.NewLine
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg
                End If
            End If
        End If
        Return VoidEcheck
    End Function

    ' Private function used to delayed capture of echeck transaction
    Private Function CaptureEcheck(ByVal User As UserInfo, ByVal Connection As PayflowConnectionData) As Boolean
        ' Captures the authorized eCheck amount, again as a single-precision value with no
        ' currency, against the authorization's TransactionReference, with verbosity left at the
        ' SDK default. Returns True only for Result 0 and False when there is no response. On a
        ' failing response it copies the code and message into the result properties for
        ' eCheckTransaction to report.
        Dim Inv As New Invoice
        Inv.Amt = New PayPal.Payments.DataObjects.Currency(CSng(Me.TransactionAmount))
        Dim eCheck As New CheckPayment("")
        Dim cCheck As New CheckTender(eCheck)


        Dim trans As New CaptureTransaction(TransactionReference, User, Connection, Inv, cCheck, PayflowUtility.RequestId)
        Dim Resp As Response = trans.SubmitTransaction()
        If Not Resp Is Nothing Then

            Dim trxnResponse As TransactionResponse = Resp.TransactionResponse
            If Not trxnResponse Is Nothing Then
                'AVS not returned
                If trxnResponse.Result = 0 Then
                    CaptureEcheck = True
                    AuthorizationLog &= " Delayed Capture Successful. Delayed Capture Transaction Reference: " & trxnResponse.Pnref & Environment.NewLine
                Else
                    CaptureEcheck = False
                    AuthorizationLog &= " Delayed Capture Failed. Delayed Capture Transaction Reference: " & trxnResponse.Pnref & " Error Code: " & trxnResponse.Result & " Message: " & trxnResponse.RespMsg & Environment.NewLine
                    ResponseCode = trxnResponse.Result
                    ResponseMessage = trxnResponse.RespMsg
                End If
            End If
        End If
        Return CaptureEcheck
    End Function

#End Region
End Class
