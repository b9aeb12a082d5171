' Sends card payments through the CyberSource SOAP client (authorizations, captures, verbal
' captures, credits, reversals and subscription profiles) and writes each outcome back into the
' handler's properties. The constructor reads gateway and merchant settings from two hashtables.
' The caller then sets the input properties and calls one operation. Each sending operation sets
' TransactionType, builds a RequestMessage, lets FillValues add configuration and shared fields,
' sends the request through SoapClient.RunTransaction, and passes the reply to ProcessReply, whose
' GetTemplate and GetContent set TransactionStatus and the other outputs. AuthorizeAVS and
' AuthorizeCVV can then turn SUCCESS into FAILED. Exceptions raised while sending are turned into
' AuthorizationLog text rather than rethrown.
Imports System.Data
Imports System.DateTime
Imports System.Collections.Generic
Imports CALNENIX.Server.PaymentHandler.PaymentHandlerInterface
Imports CALNENIX.Common
Imports CyberSource.Clients
Imports CyberSource.Clients.SoapWebReference
Imports System.Web.Services.Protocols
Imports System.Linq
Imports System.Text
Imports System.Net
''' <summary>
''' One instance carries the inputs and results of one transaction at a time. Only AuthorizationLog
''' is cleared when an operation starts, so outputs such as TransactionStatus, AuthorizationCode or
''' TransactionReference keep their earlier values until a later reply or error handler overwrites
''' them. Reusing an instance for a second operation can therefore show stale results from the
''' first.
''' </summary>
Public Class CyberSource : Implements IUniversalPaymentHandler

    ''' <summary>
    ''' Customer fields are copied into request.billTo by FillValues only when TransactionType is
    ''' PRE-SALE, CREDIT or ends with CUSTOMER-PROFILE. For other types the billTo object is sent
    ''' empty.
    ''' </summary>
    Private _CustomerFirstName As String       'FirstName  
    Private _CustomerLastName As String        'LastName  
    Private _CustomerStreetLine1 As String     'StreetLine1  
    Private _CustomerStreetLine2 As String     'StreetLine2 
    Private _CustomerCity As String            'City   
    Private _CustomerState As String          'State
    Private _CustomerPostalCode As String      'PostalCode   
    Private _CustomerCountry As String         'Country   
    Private _CustomerEMail As String          'Email   
    Private _CustomerPhone As String           'Phone *
    Private _CustomerIPAddress As String          'IPAddress    
    Private _ServerIPAddress As String          'IPAddress    
    ''' <summary>
    ''' Holds the value exactly as assigned. The property getter passes it through
    ''' Encryption.Decrypt, and FillValues clears it after copying it into the request, so the
    ''' number lasts for one request build per assignment.
    ''' </summary>
    Private _creditCardNumber As String        'CreditCardNumber   
    Private _creditCardExpMonth As String      'CreditCardExpMonth   
    Private _creditCardExpYear As String       'CreditCardExpYear 
    ''' <summary>
    ''' Treated like the card number: it is decrypted on read and cleared by FillValues once copied
    ''' into card.cvNumber.
    ''' </summary>
    Private _creditCardCVV As String           'CreditCardCVV *
    Private _TransactionCurrency As String     'TransactionCurrency  
    ''' <summary>
    ''' Copied into purchaseTotals.grandTotalAmount whenever the request has a purchaseTotals
    ''' object. A value of zero also makes AuthorizeAVS and AuthorizeCVV choose their alternative
    ''' customer message.
    ''' </summary>
    Private _transactionAmount As Decimal      ' TransactionAmount *
    Private _routingNumber As String           'RoutingNumber  *
    Private _accountNumber As String           'AccountNumber *
    Private _accountType As String             'AccountType  *
    Private _checkNumber As String         'CheckNumber  *
    Private _checkType As String           'CheckType *
    Private _driverLicenseNumber As String     'DriverLicenseNumber  *
    Private _driverLicenseStateCode As String  'DriverLicenseStateCode  *
    Private _ssn As String            'SSN   *
    Private _birthDate As Date           'BirthDate  *
    Private _MerchantLogon As String     'MerchantLogon               
    ''' <summary>
    ''' Sent as authRequestID by the capture in SettleTransaction, the verbal capture in
    ''' ManualAuthorizeTransaction and the reversal in VoidAuthorizedTransaction.
    ''' </summary>
    Private _AuthReference As String     'AuthReference
    Private _VerbalAuthorizationCode As String     'VerbalAuthorizationCode
    ''' <summary>
    ''' Sent as captureRequestID by CreditTransaction. No other method reads it.
    ''' </summary>
    Private _CaptureReference As String     'CaptureReference
    Private _CalnenixReferenceCode As String     'CalnenixReferenceCode 
    Private _calnenixCustomerIDReference As String     'CalnenixCustomerIDReference 
    Private _calnenixOrderNoReference As String     'CalnenixOrderNoReference 
    Private _CalnenixUser As String     'CalnenixUser
    ''' <summary>
    ''' Paired with the stored request ID as the authRequestToken or captureRequestToken of
    ''' follow-up requests, and as paymentRequestToken when a profile is created from an earlier
    ''' payment.
    ''' </summary>
    Private _originalrequestToken As String     'OriginalRequestToken 
    ''' <summary>
    ''' Selects the kind of profile request in CustomerProfileTransaction: empty means new, a
    ''' PROFILE prefix means update, and anything else names a payment to build the profile from.
    ''' </summary>
    Private _originalTransactionReference As String     'OriginalTransactionReference 
    Private _Action As String     'Action    
    Private _ProfileID As String     'ProfileID  
    Private _ProfileName As String     'ProfileName 
    Private _InstallmentBeginDate As String
    Private _PayPeriod As String     'PayPeriod   
    Private _Term As Integer     'Term  
    Private _OptinalTransaction As String    'OptinalTransaction 
    Private _OptinalTransactionAmount As Decimal    'OptinalTransactionAmount  
    Private _ReferenceTransactionType As String     'ReferenceTransactionType  
    Private _CardType As String     'CardType 


    Private _TokenizeSale As Boolean
    ''' <summary>
    ''' Response fields are filled by GetContent only for reason code 100. The exception handlers
    ''' leave them as they were.
    ''' </summary>
    Private _AuthorizationCode As String     'AuthorizationCode  
    Private _TransactionReference As String     'TransactionReference  
    ''' <summary>
    ''' Set by ProcessReply to the top-level reason code of the last reply received.
    ''' </summary>
    Private _ResponseCode As String     'ResponseCode  
    Private _ResponseMessage As String     'ResponseMessage  
    Private _AVSResponseCode As String     'AVSResponseCode 
    Private _CVVResponseCode As String     'CVVResponseCode  
    Private _ZIPResponseCode As String     'ZIPResponseCode 
    ''' <summary>
    ''' After a send this ends up holding the local clock time. Any value GetContent took from the
    ''' reply is overwritten by the caller afterwards.
    ''' </summary>
    Private _AuthorizationTime As Date     'AuthorizationTime  
    Private _AuthorizationTimeTaken As String     'AuthorizationTimeTaken  
    ''' <summary>
    ''' Built up over one operation: it is reset at the start, then receives the reply summary from
    ''' ProcessReply or the text returned by an exception handler.
    ''' </summary>
    Private _AuthorizationLog As String     'AuthorizationLog  
    ''' <summary>
    ''' Holds SUCCESS, FAILED, ERROR or UNKNOWN, or any other reply decision stored verbatim by
    ''' GetTemplate.
    ''' </summary>
    Private _TransactionStatus As String     'TransactionStatus 
    Private _processorReconciliationID As String     'ProcessorReconciliationID   
    ''' <summary>
    ''' The reply's requestToken. The caller can pass it back through OriginalRequestToken for
    ''' follow-up requests.
    ''' </summary>
    Private _requestToken As String     ' RequestToken
    Private _ProcessorResponseCode As String ' ProcessorResponseCode    
    Private _ProcessorResponseMessage As String     ' ProcessorResponseMessage 

    ''' <summary>
    ''' Picked in SetPaymentHandlerproperties from HOST URL or HOST URL TEST. Within this class it
    ''' is only checked for the word TEST, to choose SendToProduction.
    ''' </summary>
    Dim HostURL As String
    ''' <summary>
    ''' Passed to Config.KeysDirectory on every request; the SOAP client signs requests with keys
    ''' found there.
    ''' </summary>
    Dim KeysFolder As String
    Dim PaymentHandlerServer As String
    ''' <summary>
    ''' Kept as text. FillValues converts it with CDbl and CInt, and rewrites it to 120 when it is
    ''' at or below 30.
    ''' </summary>
    Dim TransactionTimeOut As String
    ''' <summary>
    ''' Searched as one string by AuthorizeAVS, so a code is rejected if it occurs anywhere in it.
    ''' </summary>
    Dim RejectedAVSCodes As String
    ''' <summary>
    ''' Split on commas by AuthorizeCVV. Each entry is trimmed and compared case-insensitively.
    ''' </summary>
    Dim RejectedCVVCodes As String
    ''' <summary>
    ''' Shared mode flag. Each sending operation sets it before FillValues, because FillValues,
    ''' ProcessReply and GetContent each branch on it to decide which request parts to fill and
    ''' which reply part to read.
    ''' </summary>
    Dim TransactionType As String ' PRE-SALE/SALES...
    Dim MerchantCurrency As String
    ''' <summary>
    ''' Y in any case disables AFS scoring and AVS and DAV business rules, and makes AuthorizeAVS
    ''' return at once. A missing setting reads as empty, which counts as not Y.
    ''' </summary>
    Dim IgnoreAVS As String
    ''' <summary>
    ''' Y in any case skips CVV rules and AuthorizeCVV. GetContent copies the CVV result from
    ''' ccAuthReply only when this is N, so an empty setting neither ignores CVV nor copies the code
    ''' there.
    ''' </summary>
    Dim IgnoreCVV As String
    Dim ForceRefund As String
    Dim CcpAuthHoldPeriod As String


    'NEW PROPERTIES ADDED FOR CYBERSOURCE
    Public Property ExtendedData As System.Collections.Generic.IDictionary(Of String, String) Implements IUniversalPaymentHandler.ExtendedData

    'Optional properties to store data related to paypal transactions
    Public Property IsPaypalSelected As Boolean Implements IUniversalPaymentHandler.IsPaypalSelected
    Public Property PaypalPayorId As String Implements IUniversalPaymentHandler.PaypalPayorId
    Public Property PaypalToken As String Implements IUniversalPaymentHandler.PaypalToken
    Public Property PaypalTransactionId As String Implements IUniversalPaymentHandler.PaypalTransactionId

    ''' <summary>
    ''' Gateway settings must be read before merchant settings only in the sense that both must
    ''' exist before any operation runs. A missing key leaves that setting empty instead of failing.
    ''' Errors in either step are rethrown as ApplicationException with the step named.
    ''' </summary>
    Public Sub New(htPaymentHandler As Hashtable, htMerchant As Hashtable)
        SetPaymentHandlerproperties(htPaymentHandler)
        SetMerchantProperties(htMerchant)
    End Sub



    ''' <summary>
    ''' Sends a card authorization with AVS and CVV rules taken from the merchant settings. On
    ''' SUCCESS it applies the local AVS check and then the CVV check. Because the CVV check runs
    ''' only while the status is still SUCCESS, an AVS rejection stops the CVV check from running.
    ''' </summary>
    Public Sub AuthorizeTransaction() Implements IUniversalPaymentHandler.AuthorizeTransaction

        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage

        Dim rspMsg As String = ""
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        ' Must be set before FillValues: PRE-SALE is one of the types for which billTo and card
        ' are filled from the customer and card properties.
        TransactionType = "PRE-SALE" 'Init the TransactionType

        request.billTo = New BillTo()
        request.card = New Card()
        request.purchaseTotals = New PurchaseTotals
        request.businessRules = New BusinessRules

        Try
            AuthorizationLog = "" 'Init authlog

            ' Sets merchant ID, keys folder, timeout, production flag, reference code, billing
            ' data, card data and totals. An empty or non-numeric TransactionTimeOut makes CDbl
            ' throw there, and the last Catch below records the message.
            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If
            ''' PRE-AUTH
            request.ccAuthService = New CCAuthService()
            ' Requests the authorization service. No capture is asked for, so the funds are only
            ' held until SettleTransaction captures them or VoidAuthorizedTransaction reverses
            ' them.
            request.ccAuthService.run = "true"

            request.afsService = New AFSService()
            ' Replaces the BusinessRules created above, so only the flags set in the branches
            ' below reach the gateway.
            request.businessRules = New BusinessRules
            If IgnoreAVS.ToUpper = "Y" Then
                request.afsService.run = "false"
                request.afsService.disableAVSScoring = "true"
                request.businessRules.ignoreAVSResult = "true"
                request.businessRules.ignoreDAVResult = "true"
            Else
                request.afsService.run = "true"
                request.afsService.disableAVSScoring = "false"
                request.businessRules.ignoreAVSResult = "false"
                request.businessRules.ignoreDAVResult = "false"
            End If
            ' With IgnoreCVV other than Y the gateway is asked to apply its CVV rules, on top of
            ' the local AuthorizeCVV check after the reply.
            If IgnoreCVV.ToUpper = "Y" Then
                request.businessRules.ignoreCVResult = "true"
            Else
                request.businessRules.ignoreCVResult = "false"
            End If

            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan
            'Perform transaction 
            AuthorizationTimeTakenTemp = Now
            ' ProcessReply returns False for every reply, including reason codes 151 and 152, so
            ' the request is sent once.
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            ' Elapsed time is formatted to six decimals. For example, a send taking one and a half
            ' seconds yields 1.500000 sec.
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            ' Overwrites the authorizedDateTime that GetContent parsed from the reply with the
            ' local time the reply arrived.
            AuthorizationTime = AuthorizationTimeTemp


            ' AuthorizeAVS may set TransactionStatus to FAILED, and the second test then skips the
            ' CVV check.
            If TransactionStatus = "SUCCESS" Then
                AuthorizeAVS()
            End If

            If TransactionStatus = "SUCCESS" Then
                AuthorizeCVV()
            End If

        Catch se As SignException
            ' The handler sets TransactionStatus to ERROR through GetTemplate and returns the text
            ' to append.
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            ' Any other exception, including ApplicationException from FillValues and parse or
            ' null errors from ProcessReply, is only logged; TransactionStatus keeps whatever
            ' value it had before.
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            ' Runs whether the send succeeded or failed, dropping the request's service, billing,
            ' card and totals objects before the method returns.
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Captures an earlier authorization named by AuthReference and the original request token.
    ''' TransactionType SALE makes FillValues skip billing and card data, but purchaseTotals is
    ''' filled, so the capture amount is TransactionAmount in TransactionCurrency.
    ''' </summary>
    Public Sub SettleTransaction() Implements IUniversalPaymentHandler.SettleTransaction


        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage

        Dim rspMsg As String = ""
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        TransactionType = "SALE" 'Init the TransactionType
        request.billTo = New BillTo()
        request.card = New Card()
        request.purchaseTotals = New PurchaseTotals
        request.businessRules = New BusinessRules
        ' Both AVS and CVV rules are switched off because no card data is checked on a capture,
        ' and no local AVS or CVV check runs after the reply.
        request.businessRules.ignoreAVSResult = "true"
        request.businessRules.ignoreCVResult = "true"
        Try

            AuthorizationLog = "" 'Init authlog

            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If


            If _AuthReference = "" Then

            Else
                ' The token must belong to the authorization given in AuthReference; both come
                ' from the caller through AuthReference and OriginalRequestToken.
                request.ccCaptureService = New CCCaptureService()
                request.ccCaptureService.run = "true"
                request.ccCaptureService.authRequestID = _AuthReference
                request.ccCaptureService.authRequestToken = _originalrequestToken
            End If

            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan
            'Perform transaction 
            AuthorizationTimeTakenTemp = Now
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            ' GetContent reads ccCaptureReply for SALE, so AuthorizationCode, AVSResponseCode and
            ' CVVResponseCode are cleared on success.
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            AuthorizationTime = AuthorizationTimeTemp
        Catch se As SignException
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Refunds an earlier capture named by CaptureReference. TransactionType CREDIT makes
    ''' FillValues copy billing and card data when supplied, and purchaseTotals gives the amount to
    ''' credit.
    ''' </summary>
    Public Sub CreditTransaction() Implements IUniversalPaymentHandler.CreditTransaction

        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage

        Dim rspMsg As String = ""
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        ' CREDIT is also matched in GetContent, which reads ccCreditReply and clears the
        ' authorization, AVS and CVV outputs.
        TransactionType = "CREDIT" 'Init the TransactionType
        request.billTo = New BillTo()
        request.card = New Card()
        request.purchaseTotals = New PurchaseTotals
        request.businessRules = New BusinessRules
        request.businessRules.ignoreAVSResult = "true"
        request.businessRules.ignoreCVResult = "true"
        Try

            AuthorizationLog = "" 'Init authlog

            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If


            request.ccCreditService = New CCCreditService()
            request.ccCreditService.run = "true"
            ' Uses CaptureReference with the original request token, so OriginalRequestToken must
            ' hold the capture's token here, not the authorization's.
            request.ccCreditService.captureRequestID = _CaptureReference 'original request from capture request
            request.ccCreditService.captureRequestToken = _originalrequestToken


            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan
            'Perform transaction 
            AuthorizationTimeTakenTemp = Now
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            AuthorizationTime = AuthorizationTimeTemp
        Catch se As SignException
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Captures a sale approved by phone: the capture carries authType verbal and the code from
    ''' VerbalAuthorizationCode. No authRequestToken is sent.
    ''' </summary>
    Public Sub ManualAuthorizeTransaction() Implements IUniversalPaymentHandler.ManualAuthorizeTransaction

        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage

        Dim rspMsg As String = ""
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        ' MANUAL-AUTH is not among FillValues' card types, so billTo and card go out empty and
        ' only merchant data and totals are filled.
        TransactionType = "MANUAL-AUTH" 'Init the TransactionType
        request.billTo = New BillTo()
        request.card = New Card()
        request.purchaseTotals = New PurchaseTotals
        request.businessRules = New BusinessRules
        request.businessRules.ignoreAVSResult = "true"
        request.businessRules.ignoreCVResult = "true"
        Try

            AuthorizationLog = "" 'Init authlog

            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If


            request.ccCaptureService = New CCCaptureService()
            request.ccCaptureService.run = "true"
            request.ccCaptureService.authRequestID = _AuthReference
            ' With authType verbal the gateway takes the approval from verbalAuthCode;
            ' AuthReference is still sent as authRequestID.
            request.ccCaptureService.authType = "verbal"
            request.ccCaptureService.verbalAuthCode = _VerbalAuthorizationCode

            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan
            'Perform transaction 
            AuthorizationTimeTakenTemp = Now
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            AuthorizationTime = AuthorizationTimeTemp
        Catch se As SignException
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    Public Sub RecurringBillingTransaction() Implements IUniversalPaymentHandler.RecurringBillingTransaction

    End Sub

    ''' <summary>
    ''' Reverses an authorization named by AuthReference and its token. The purchaseTotals filled by
    ''' FillValues give the amount to reverse.
    ''' </summary>
    Public Sub VoidAuthorizedTransaction() Implements IUniversalPaymentHandler.VoidAuthorizedTransaction

        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage

        Dim rspMsg As String = ""
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        ' VOID-PRE-SALE makes GetContent read ccAuthReversalReply, copying its authorization code
        ' and processor response and clearing AVS, CVV and reconciliation outputs.
        TransactionType = "VOID-PRE-SALE" 'Init the TransactionType
        request.billTo = New BillTo()
        request.card = New Card()
        request.purchaseTotals = New PurchaseTotals
        request.businessRules = New BusinessRules
        request.businessRules.ignoreAVSResult = "true"
        request.businessRules.ignoreCVResult = "true"

        Try

            AuthorizationLog = "" 'Init authlog

            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If


            request.ccAuthReversalService = New CCAuthReversalService()
            request.ccAuthReversalService.run = "true"
            request.ccAuthReversalService.authRequestID = _AuthReference
            request.ccAuthReversalService.authRequestToken = _originalrequestToken

            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan
            'Perform transaction 
            AuthorizationTimeTakenTemp = Now
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            AuthorizationTime = AuthorizationTimeTemp
        Catch se As SignException
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Creates or updates a stored payment profile, or creates one from an earlier payment. The
    ''' mode comes from OriginalTransactionReference. Unlike the other operations, AFS and business
    ''' rules are set before the Try, so a failure there reaches the caller.
    ''' </summary>
    Public Sub CustomerProfileTransaction() Implements IUniversalPaymentHandler.CustomerProfileTransaction

        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage
        Dim rspMsg As String = String.Empty
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        Dim strProfile As String = String.Empty
        Dim strReferenceTransactionID As String = String.Empty

        ' Worked example: Nothing or empty gives NEW-CUSTOMER-PROFILE; PROFILE123 gives
        ' UPDATE-CUSTOMER-PROFILE with profile 123; 4500 gives REFERENCE-CUSTOMER-PROFILE
        ' referencing payment 4500. The StartsWith test is case-sensitive.
        If String.IsNullOrEmpty(Me.OriginalTransactionReference) Then
            TransactionType = "NEW-CUSTOMER-PROFILE"
        Else
            If Me.OriginalTransactionReference.StartsWith("PROFILE") Then
                TransactionType = "UPDATE-CUSTOMER-PROFILE"
                ' Replace removes every occurrence of PROFILE, not just the prefix.
                strProfile = Me.OriginalTransactionReference.Replace("PROFILE", String.Empty)
            Else
                TransactionType = "REFERENCE-CUSTOMER-PROFILE"
                strReferenceTransactionID = Me.OriginalTransactionReference
            End If
        End If


        ' A reference profile leaves billTo and card as Nothing, so FillValues skips them and the
        ' gateway takes the card from the earlier payment. Only a new profile gets purchaseTotals,
        ' hence currency and amount.
        If TransactionType <> "REFERENCE-CUSTOMER-PROFILE" Then
            request.billTo = New BillTo()
            request.card = New Card()

            If TransactionType = "NEW-CUSTOMER-PROFILE" Then

                request.purchaseTotals = New PurchaseTotals
            End If
        End If
        request.businessRules = New BusinessRules
        request.afsService = New AFSService()
        If IgnoreAVS.ToUpper = "Y" Then
            request.afsService.run = "false"
            request.afsService.disableAVSScoring = "true"
            request.businessRules.ignoreAVSResult = "true"
            request.businessRules.ignoreDAVResult = "true"
        Else
            request.afsService.run = "true"
            request.afsService.disableAVSScoring = "false"
            request.businessRules.ignoreAVSResult = "false"
            request.businessRules.ignoreDAVResult = "false"
        End If
        If IgnoreCVV.ToUpper = "Y" Then
            request.businessRules.ignoreCVResult = "true"
        Else
            request.businessRules.ignoreCVResult = "false"
        End If

        Try

            AuthorizationLog = "" 'Init authlog

            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If

            ' An update uses the update service; both the new and the reference mode use the
            ' create service, and the reference mode also names the earlier payment and its token.
            If TransactionType = "UPDATE-CUSTOMER-PROFILE" Then
                request.paySubscriptionUpdateService = New PaySubscriptionUpdateService()
                request.paySubscriptionUpdateService.run = "true"
            Else
                request.paySubscriptionCreateService = New PaySubscriptionCreateService()
                request.paySubscriptionCreateService.run = "true"
                If TransactionType = "REFERENCE-CUSTOMER-PROFILE" Then
                    request.paySubscriptionCreateService.paymentRequestID = strReferenceTransactionID
                    request.paySubscriptionCreateService.paymentRequestToken = Me.OriginalRequestToken
                End If
            End If

            ' An update names the existing subscription; the other modes create an on-demand
            ' subscription with the fixed amount given here.
            request.recurringSubscriptionInfo = New RecurringSubscriptionInfo()
            If TransactionType = "UPDATE-CUSTOMER-PROFILE" Then
                request.recurringSubscriptionInfo.subscriptionID = strProfile
            Else
                request.recurringSubscriptionInfo.frequency = "on-demand"
                request.recurringSubscriptionInfo.amount = 1
            End If

            ' card exists only for the new and update modes, so the reference mode sends no card
            ' type.
            If Not request.card Is Nothing Then
                request.card.cardType = CardType
            End If

            'Perform transaction 
            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan

            AuthorizationTimeTakenTemp = Now
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            AuthorizationTime = AuthorizationTimeTemp

            ' GetContent sets AVSResponseCode for profile types only from ccAuthReply, so with no
            ' authorization in the reply the code stays empty and AuthorizeAVS rejects nothing.
            If TransactionStatus = "SUCCESS" Then
                AuthorizeAVS()
            End If

            If TransactionStatus = "SUCCESS" Then
                ' The CVV check runs only when FillValues put a CVV into the card, so profiles
                ' saved without one are not failed for a missing CVV result.
                If Not request.card Is Nothing Then
                    If Not String.IsNullOrEmpty(request.card.cvNumber) Then
                        AuthorizeCVV()
                    End If
                End If
            End If
        Catch se As SignException
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.subscription = Nothing
            request.paySubscriptionCreateService = Nothing
            request.paySubscriptionUpdateService = Nothing
            request.recurringSubscriptionInfo = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Charges or credits a stored profile named by ProfileID, choosing the service from
    ''' ReferenceTransactionType. purchaseTotals gives the amount; billTo is sent empty because
    ''' REFERENCE-TRANSACTION is not one of FillValues' billing types.
    ''' </summary>
    Public Sub ReferenceTransaction() Implements IUniversalPaymentHandler.ReferenceTransaction
        Dim request As New RequestMessage
        Dim Config As New Global.CyberSource.Clients.Configuration
        Dim reply As ReplyMessage

        Dim rspMsg As String = ""
        Dim errMsg As String
        Dim TryAgain As Boolean = True
        Dim RetryCounter As Integer = 0
        TransactionType = "REFERENCE-TRANSACTION" 'Init the TransactionType
        request.billTo = New BillTo()

        request.purchaseTotals = New PurchaseTotals
        request.businessRules = New BusinessRules

        Try

            AuthorizationLog = "" 'Init authlog

            errMsg = FillValues(Config, request)
            If errMsg <> "" Then
                AuthorizationLog = AuthorizationLog + errMsg

                Throw New ApplicationException(errMsg)
            End If
            ' Replaces the BusinessRules created before the Try, switching off gateway AVS and CVV
            ' rules for a stored-profile charge.
            request.businessRules = New BusinessRules
            request.businessRules.ignoreAVSResult = "true"
            request.businessRules.ignoreCVResult = "true"
            ' Only the exact text CREDIT selects a credit; any other value, including an empty
            ' one, runs an authorization. GetContent uses the same test to pick ccCreditReply or
            ' ccAuthReply.
            If ReferenceTransactionType = "CREDIT" Then
                request.ccCreditService = New CCCreditService()
                request.ccCreditService.run = "true"
            Else
                request.ccAuthService = New CCAuthService()
                request.ccAuthService.run = "true"
            End If

            request.recurringSubscriptionInfo = New RecurringSubscriptionInfo()
            ' The stored profile supplies the payment details, so the card created next stays
            ' empty.
            request.recurringSubscriptionInfo.subscriptionID = _ProfileID
            ' Created after FillValues, so its cvNumber is never filled and the CVV check below is
            ' not reached from this method.
            request.card = New Card()

            Dim AuthorizationTimeTemp As Date
            Dim AuthorizationTimeTakenTemp As Date
            Dim AuthorizationTimeTakenSpan As TimeSpan
            'Perform transaction 
            AuthorizationTimeTakenTemp = Now
            While TryAgain
                reply = SoapClient.RunTransaction(Config, request)
                RetryCounter = RetryCounter + 1
                TryAgain = ProcessReply(reply, RetryCounter)
            End While
            AuthorizationTimeTemp = Now
            AuthorizationTimeTakenSpan = AuthorizationTimeTemp.Subtract(AuthorizationTimeTakenTemp)
            AuthorizationTimeTaken = AuthorizationTimeTakenSpan.TotalSeconds.ToString("0.000000") + " sec"
            AuthorizationTime = AuthorizationTimeTemp

            ' For an authorization the AVS code comes from ccAuthReply. For a credit GetContent
            ' clears it, so AuthorizeAVS rejects nothing.
            If TransactionStatus = "SUCCESS" Then
                AuthorizeAVS()
            End If

            If TransactionStatus = "SUCCESS" Then
                If Not request.card Is Nothing Then
                    If Not String.IsNullOrEmpty(request.card.cvNumber) Then
                        AuthorizeCVV()
                    End If
                End If
            End If
        Catch se As SignException
            errMsg = HandleSignException(se)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch she As SoapHeaderException
            errMsg = HandleSoapHeaderException(she)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch sbe As SoapBodyException
            errMsg = HandleSoapBodyException(sbe)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch we As WebException
            errMsg = HandleWebException(we)
            AuthorizationLog = AuthorizationLog + errMsg
        Catch ex As Exception
            errMsg = ex.Message
            AuthorizationLog = AuthorizationLog + errMsg
        Finally
            request.ccAuthService = Nothing
            request.ccCaptureService = Nothing
            request.ccCreditService = Nothing
            request.ccAuthReversalService = Nothing
            request.billTo = Nothing
            request.card = Nothing
            request.purchaseTotals = Nothing
            request = Nothing
            reply = Nothing
            GC.Collect()
        End Try
    End Sub

    Public Sub InquiryTransaction() Implements IUniversalPaymentHandler.InquiryTransaction

    End Sub

    Public Sub eCheckTransaction() Implements IUniversalPaymentHandler.eCheckTransaction

    End Sub
    ''' <summary>
    ''' Runs as a zero-amount PRE-SALE, so it shares all of AuthorizeTransaction's logic. The zero
    ''' amount makes AuthorizeAVS and AuthorizeCVV use their alternative messages. TransactionAmount
    ''' stays 0 afterwards.
    ''' </summary>
    Public Sub AccountVerificationTransaction() Implements IUniversalPaymentHandler.AccountVerificationTransaction
        'Make the amount zero and call the AuthorizeTransaction
        TransactionAmount = 0.0
        AuthorizeTransaction()
    End Sub

#Region "Private Functions"

    ''' <summary>
    ''' Fills the parts shared by every operation and returns String.Empty, so the callers' error
    ''' branch is not taken. Objects the caller left as Nothing are skipped, which is how each
    ''' operation decides what is sent: billing and card data only for the listed types, totals only
    ''' when purchaseTotals exists.
    ''' </summary>
    Private Function FillValues(ByRef Config As Global.CyberSource.Clients.Configuration, ByRef request As RequestMessage) As String
        ' MUST BE SET BEFORE USING SOAP CLIENT
        With Config
            .ConnectionLimit = 25

            .KeysDirectory = KeysFolder



            .MerchantID = MerchantLogon  ' THE MERCHANT ID SET THROUGH BUSINESS CENTER TOOL


            ' LOAD PRODUCTION SERVER VS TEST SERVER
            If HostURL.ToUpper().Contains("TEST") Then
                ' The test is case-insensitive: any host URL containing test, in any case, sends
                ' the request to the test gateway.
                .SendToProduction = False
            Else
                .SendToProduction = True
            End If

            ' CONFIRM Timeout IS AT LEAST THE MINIMUM VALUE
            If CDbl(TransactionTimeOut) <= 30 Then
                ' Worked example: a setting of 30 or 15 becomes 120, and 45 stays 45. The field
                ' itself is rewritten, so later calls on this instance also see 120.
                TransactionTimeOut = 120
            End If
            .Timeout = CInt(TransactionTimeOut)

        End With

        ' ASSOCIATE MerchantID WITH soap request - VERY IMPORTANT
        With request


            ' The merchant ID must match both the Config and the request; it comes from
            ' MerchantLogon, not from the hashtables.
            .merchantID = MerchantLogon

            ' user request id
            If String.IsNullOrEmpty(CalnenixReferenceCode) Then
                ' Without a CalnenixReferenceCode, every request carries the same fixed merchant
                ' reference code, so such requests cannot be told apart by this field.
                .merchantReferenceCode = "TEST123"
            Else
                .merchantReferenceCode = CalnenixReferenceCode
            End If
            ' Build BILL TO Portion of transaction
            If Not .billTo Is Nothing Then
                ' EndsWith covers NEW- and UPDATE-CUSTOMER-PROFILE; a reference profile never
                ' reaches here because its billTo is Nothing. CustomerEMail supplies a placeholder
                ' when no address was given.
                If TransactionType = "PRE-SALE" OrElse TransactionType.EndsWith("CUSTOMER-PROFILE") OrElse TransactionType = "CREDIT" Then
                    'PRE-SALE,NEW-CUSTOMER-PROFILE
                    .billTo.firstName = CustomerFirstName
                    .billTo.lastName = CustomerLastName
                    .billTo.street1 = CustomerStreetLine1
                    .billTo.street2 = CustomerStreetLine2
                    .billTo.city = CustomerCity
                    .billTo.state = CustomerState
                    .billTo.postalCode = CustomerPostalCode
                    .billTo.country = CustomerCountry
                    .billTo.email = CustomerEMail
                    .billTo.phoneNumber = CustomerPhone
                    .billTo.ipAddress = CustomerIPAddress

                    If Not .card Is Nothing Then
                        If Not String.IsNullOrEmpty(CreditCardNumber) Then
                            If CreditCardNumber.Length > 0 Then
                                Try

                                    ' The Finally clears the stored number even if the assignment
                                    ' throws, so a failed build does not leave the card number
                                    ' behind.
                                    .card.accountNumber = CreditCardNumber
                                Finally
                                    CreditCardNumber = Nothing
                                End Try
                            End If
                        End If

                        If Not String.IsNullOrEmpty(CreditCardExpMonth) Then
                            If CreditCardExpMonth.Length > 0 Then
                                ' Month and year are sent together or not at all: with either
                                ' missing, neither is set.
                                If (Not String.IsNullOrEmpty(CreditCardExpYear)) AndAlso CreditCardExpYear.Length > 0 Then
                                    .card.expirationMonth = CreditCardExpMonth
                                    .card.expirationYear = CreditCardExpYear
                                End If
                            End If
                        End If

                        If Not String.IsNullOrEmpty(CreditCardCVV) Then
                            If CreditCardCVV.Length > 0 Then
                                Try
                                    ' The CVV is cleared after copying in the same way as the card
                                    ' number, and cvIndicator is set only when a CVV was supplied.
                                    .card.cvNumber = CreditCardCVV
                                Finally
                                    CreditCardCVV = Nothing
                                End Try
                                .card.cvIndicator = "1"
                            End If
                        End If

                    End If

                End If
            End If
            ' CAPTURE OR REVERSALDOESN'T NEED A CARD OR PURCHASE TOTALS OBJECT.
            If Not .purchaseTotals Is Nothing Then
                ' Reversals, captures and credits also carry these totals when their caller
                ' created purchaseTotals. The profile update and reference modes do not.
                .purchaseTotals.currency = TransactionCurrency
                .purchaseTotals.grandTotalAmount = TransactionAmount
            End If

        End With

        Return String.Empty

    End Function
    ''' <summary>
    ''' Returns False, so each request is sent once. It logs the reply and sets ResponseCode, and
    ''' through GetTemplate and GetContent also TransactionStatus and the reply properties.
    ''' </summary>
    Private Function ProcessReply(ByRef reply As ReplyMessage, ByRef retryCount As Integer)


        Dim RetMsg As String
        Dim Template As String

        ' Worked example: a 151 on send 1 is handled as final, so each request is sent once.
        ' A reasonCode that is not numeric makes Integer.Parse throw, and the calling method's
        ' last Catch records the message.
        Dim reasonCode As Integer = Integer.Parse(reply.reasonCode)

        ' 151 and 152 mean the gateway received the request and may have processed it, so such a
        ' reply is handled as final below and the request is not sent again.

        Template = GetTemplate(reply.decision.ToUpper())
        ' GetTemplate runs first and sets TransactionStatus from the decision. If GetContent then
        ' throws, for example because the expected reply part is Nothing, the status is already
        ' set but nothing is added to the log.
        RetMsg = GetContent(reply)

        ' The log receives the template line, then the content text, which starts with a newline.
        AuthorizationLog = AuthorizationLog + Template + vbNewLine + RetMsg
        ' Extra detail is logged only for PRE-SALE, which includes account verification: bank
        ' reason code, AVS and CVV results, and the DAV reason when present.
        If TransactionType = "PRE-SALE" AndAlso Not reply.ccAuthReply Is Nothing Then
            AuthorizationLog = AuthorizationLog + vbNewLine + "Bank Auth Reason Code:" + reply.ccAuthReply.reasonCode


            If Not reply.ccAuthReply.avsCode Is Nothing Then
                AuthorizationLog = AuthorizationLog + vbNewLine + "AVS Result:" + reply.ccAuthReply.avsCode.ToString
            End If
            If Not reply.ccAuthReply.cvCode Is Nothing Then
                AuthorizationLog = AuthorizationLog + vbNewLine + "CVV Result:" + reply.ccAuthReply.cvCode.ToString
            End If

            If Not reply.davReply Is Nothing Then
                If Not reply.davReply.reasonCode Is Nothing Then
                    AuthorizationLog = AuthorizationLog + vbNewLine + "DAV ReasonCode:" + reply.davReply.reasonCode.ToString
                End If
            End If
        End If

        ' The top-level reason code is logged for every reply, after any PRE-SALE detail.
        AuthorizationLog = AuthorizationLog + vbNewLine + "ReasonCode:" + reply.reasonCode


        ' ResponseCode holds the top-level reason code of the reply, including a 151 or 152.
        ResponseCode = reply.reasonCode

        Return False

    End Function
    ''' <summary>
    ''' Each exception handler calls GetTemplate("ERROR"), which sets TransactionStatus to ERROR
    ''' (HandleWebException then sets UNKNOWN when the request may have been transmitted), and
    ''' returns the text that the caller appends to AuthorizationLog.
    ''' </summary>
    Private Function HandleSignException(ByRef se As SignException)
        ' ===============================================================================
        '
        ' Description:
        '    This function handles SignExceptions that may be thrown by the
        '    CybserSourceSoapClient. In this example we simply create the
        '    message that can be used to display to the client.
        '
        ' ===============================================================================

        ' STEP 4: PROCESSING A COMPLETED TRANSACTION - (4.a) GET THE REASON MESSAGE
        ' get the template for the reason code - as this is an exception it 
        ' is most likely an ERROR template.
        Dim template As String = GetTemplate("ERROR")
        ' The error code and message of the signing failure are quoted into one line.
        Dim content As String = String.Format("Failed to sign the request with error code '{0}' and message '{1}'.", se.ErrorCode, se.Message)

        Return template + vbNewLine + content


    End Function

    ''' <summary>
    ''' Builds the same two-part text as HandleSignException, quoting the SOAP fault code and
    ''' message.
    ''' </summary>
    Private Function HandleSoapHeaderException(ByRef she As SoapHeaderException)
        ' ===============================================================================
        '
        ' Description:
        '    This function handles SoapHeaderExceptions that may be thrown by the
        '    CybserSourceSoapClient. In this example we simply create the
        '    message that can be used to display to the client.
        '
        ' ===============================================================================

        ' STEP 4: PROCESSING A COMPLETED TRANSACTION - (4.a) GET THE REASON MESSAGE
        ' get the template for the reason code - as this is an exception it 
        ' is most likely an ERROR template.
        Dim template As String = GetTemplate("ERROR")
        Dim content As String = String.Format("A SOAP header exception was returned with fault code '{0}' and message '{1}'.", she.Code, she.Message)

        Return template + vbNewLine + content


    End Function
    Private Function HandleSoapBodyException(ByRef sbe As SoapBodyException)
        ' ===============================================================================
        '
        ' Description:
        '    This function handles SoapBodyExceptions that may be thrown by the
        '    CybserSourceSoapClient. In this example we simply create the
        '    message that can be used to display to the client.
        '
        ' ===============================================================================

        ' STEP 4: PROCESSING A COMPLETED TRANSACTION - (4.a) GET THE REASON MESSAGE
        ' get the template for the reason code - as this is an exception it 
        ' is most likely an ERROR template.
        Dim requestId As String = ""
        Dim template As String = GetTemplate("ERROR")
        Dim content As String = String.Format("A SOAP body exception was returned with fault code '{0}' and message '{1}'.", sbe.Code.ToString(), sbe.Message.ToString())

        ' A request ID is added only for a CriticalServerError fault; otherwise that line of the
        ' result is empty.
        If sbe.Code.Name.Equals("CriticalServerError") Then
            requestId = "Request Id:" + sbe.RequestID
        End If

        Return template + vbNewLine + requestId + vbNewLine + content

    End Function
    ''' <summary>
    ''' GetTemplate sets ERROR first; when IsCriticalError reports that the request may have reached
    ''' the gateway, the status becomes UNKNOWN instead. Swapping these two steps would lose
    ''' UNKNOWN.
    ''' </summary>
    Private Function HandleWebException(ByRef we As WebException)
        ' ===============================================================================
        '
        ' Description:
        '    This function handles WebExceptions and creates the
        '    message that can be used to display to the client.
        '
        ' ===============================================================================

        Dim template As String = GetTemplate("ERROR")
        Dim content As String = String.Format("Failed to get a response with status '{0}' and message '{1}'.", we.Status, we.Message)
        If IsCriticalError(we) Then
            TransactionStatus = "UNKNOWN"
        End If
        Return template + vbNewLine + content


    End Function
    ''' <summary>
    ''' Compares case-sensitively. ProcessReply upper-cases the decision first, and the exception
    ''' handlers pass ERROR. Besides returning the customer text, it sets TransactionStatus.
    ''' </summary>
    Private Function GetTemplate(ByRef decision As String)
        If "ACCEPT".Equals(decision) Then
            TransactionStatus = "SUCCESS"
            Return "Transaction has been approved successfully."
        ElseIf "REJECT".Equals(decision) Then
            TransactionStatus = "FAILED"
            Return "Transaction has been rejected"
        Else
            ' Any decision other than ACCEPT or REJECT, such as ERROR, is stored as the status
            ' unchanged.
            TransactionStatus = decision
            Return "Your order could not be completed at this time." + vbNewLine + "Please try again later."
        End If
        ' refer to the reference guide for all reason codes - listed in numerical order

    End Function
    ''' <summary>
    ''' Returns the text for the log and, for reason 100, copies reply values into the output
    ''' properties. The reason code is parsed again here, so a non-numeric code throws before any
    ''' output changes.
    ''' </summary>
    Private Function GetContent(ByVal reply As ReplyMessage) As Object
        '===============================================================================

        ' Description:
        '    This function returns content based on the reason code. Our goal with this
        '    function is to formulate a replacement response for the customer based
        '    on values returned in the CyberSource Reply object

        '    This is a full example and it is unlikely that all cases need to be
        '    handled with specific treatment.

        '===============================================================================
        ' STEP 4: PROCESSING A COMPLETED TRANSACTION - (4.b) FORMULATE CUSTOMER MESSAGE


        Dim reasonCode As Integer = Integer.Parse(reply.reasonCode)
        Dim strContent As String
        Dim StrInvalidLength As String = ""
        Dim strInvalidValues As String = ""


        strContent = ""
        Select Case reasonCode


            ' Reason 100 maps the reply into output properties by TransactionType, and each branch
            ' reads the reply part that matches the service requested, for example ccCaptureReply
            ' for SALE. Account verification runs as PRE-SALE. The CUSTOMER-PROFILE types set only
            ' the AVS result, from ccAuthReply when present, besides the request ID, decision and
            ' token below.
            Case 100

                ' ccAuthReply must be present for these types; if it is Nothing the property
                ' access throws and the caller's last Catch logs the message.
                If TransactionType = "PRE-SALE" OrElse (TransactionType = "REFERENCE-TRANSACTION" AndAlso ReferenceTransactionType <> "CREDIT") Then

                    AuthorizationCode = reply.ccAuthReply.authorizationCode
                    AVSResponseCode = reply.ccAuthReply.avsCode
                    CVVResponseCode = reply.ccAuthReply.cvCode
                    ' CDate parses the gateway's timestamp using the current culture; the caller
                    ' later overwrites AuthorizationTime with the local time.
                    AuthorizationTime = CDate(reply.ccAuthReply.authorizedDateTime)
                    ProcessorReconciliationID = reply.ccAuthReply.reconciliationID
                    ProcessorResponseCode = reply.ccAuthReply.processorResponse
                    strContent = strContent + vbNewLine + "Authorized Amount: " + reply.ccAuthReply.amount + vbNewLine + "Authorization Code: " + reply.ccAuthReply.authorizationCode + vbNewLine + "Authorization Time: " + reply.ccAuthReply.authorizedDateTime
                ElseIf TransactionType = "VOID-PRE-SALE" Then
                    ' A reversal reply supplies its own authorization code and processor response;
                    ' there is no reconciliation ID, so it is cleared.
                    AuthorizationCode = reply.ccAuthReversalReply.authorizationCode
                    AVSResponseCode = ""
                    CVVResponseCode = ""
                    AuthorizationTime = CDate(reply.ccAuthReversalReply.requestDateTime)
                    ProcessorReconciliationID = ""
                    ProcessorResponseCode = reply.ccAuthReversalReply.processorResponse

                    strContent = strContent + vbNewLine + "Authorized Amount: " + reply.ccAuthReversalReply.amount + vbNewLine + "Authorization Time: " + reply.ccAuthReversalReply.requestDateTime + vbNewLine + "Auth Code: " + reply.ccAuthReversalReply.authorizationCode
                ElseIf TransactionType = "SALE" Or TransactionType = "MANUAL-AUTH" Then
                    AuthorizationCode = ""
                    AVSResponseCode = ""
                    CVVResponseCode = ""
                    AuthorizationTime = CDate(reply.ccCaptureReply.requestDateTime)
                    ProcessorReconciliationID = reply.ccCaptureReply.reconciliationID
                    strContent = strContent + vbNewLine + "Authorized Amount: " + reply.ccCaptureReply.amount + vbNewLine + "Authorization Time: " + reply.ccCaptureReply.requestDateTime + vbNewLine + "ProcessorReconciliationID: " + reply.ccCaptureReply.reconciliationID
                ElseIf TransactionType = "CREDIT" OrElse (TransactionType = "REFERENCE-TRANSACTION" AndAlso ReferenceTransactionType = "CREDIT") Then
                    AuthorizationCode = ""
                    AVSResponseCode = ""
                    CVVResponseCode = ""
                    AuthorizationTime = CDate(reply.ccCreditReply.requestDateTime)
                    ProcessorReconciliationID = reply.ccCreditReply.reconciliationID
                    strContent = strContent + vbNewLine + "Authorized Amount: " + reply.ccCreditReply.amount + vbNewLine + "Authorization Time: " + reply.ccCreditReply.requestDateTime
                ElseIf TransactionType = "VOID-SALE" Or TransactionType = "VOID-CREDIT" Then
                    AuthorizationCode = ""
                    AVSResponseCode = ""
                    CVVResponseCode = ""
                    AuthorizationTime = CDate(reply.voidReply.requestDateTime)
                    ProcessorReconciliationID = ""
                    strContent = strContent + vbNewLine + "Authorized Amount: " + reply.voidReply.amount + vbNewLine + "Authorization Time: " + reply.voidReply.requestDateTime
                ElseIf TransactionType.EndsWith("CUSTOMER-PROFILE") Then
                    AVSResponseCode = ""
                    If Not reply.ccAuthReply Is Nothing Then
                        AVSResponseCode = reply.ccAuthReply.avsCode
                    End If
                End If
                ' Worked example: with IgnoreCVV N and a ccAuthReply whose cvCode is M,
                ' CVVResponseCode becomes M even for types whose branch above cleared it.
                If IgnoreCVV.ToUpper = "N" Then
                    If Not reply.ccAuthReply Is Nothing Then
                        If Not reply.ccAuthReply.cvCode Is Nothing Then

                            CVVResponseCode = reply.ccAuthReply.cvCode

                        End If
                    End If
                End If

                ' Request ID, decision and token are kept for every approved reply and are what
                ' the caller stores for follow-up requests. ResponseMessage may later be replaced
                ' by AuthorizeAVS or AuthorizeCVV.
                TransactionReference = reply.requestID
                ResponseMessage = reply.decision
                RequestToken = reply.requestToken
                strContent = strContent + vbNewLine + "Request ID: " + reply.requestID + vbNewLine + "Request Token : " + reply.requestToken + vbNewLine + "Decision : " + reply.decision

                Return strContent

            Case 101

                ' EnumerateValues lists each missing field on its own line.
                strContent = strContent + vbNewLine + "CyberSource Reason Code:" & reasonCode & vbNewLine + "The following required field(s) are missing: " & EnumerateValues(reply.missingField)
                Return strContent

            Case 102

                ' EnumerateValues lists each invalid field on its own line.
                strContent = strContent + vbNewLine + "CyberSource Reason Code:" & reasonCode & vbNewLine + "The following field(s) are invalid: " & EnumerateValues(reply.invalidField)
                Return strContent
            Case 204

                strContent = strContent + vbNewLine + "CyberSource Reason Code:" & reasonCode & vbNewLine + "Insufficient funds in the account." & vbNewLine + "Please use a different card or select another form of payment."
                Return strContent
            Case Else
                StrInvalidLength = ""
                strInvalidValues = ""
                ' Any other reason code is looked up in CyberSourceError.xml. With no matching row
                ' both texts stay empty, and the result shows only the reason code. A missing file
                ' makes ReadXml throw to the caller's last Catch.
                GetMessage(reasonCode, StrInvalidLength, strInvalidValues)
                Return vbNewLine + "CyberSource Reason Code:" & reasonCode & vbNewLine + StrInvalidLength & vbNewLine + strInvalidValues
        End Select

    End Function

    ''' <summary>
    ''' Returns True when the request may have reached the gateway, so the status becomes UNKNOWN
    ''' rather than ERROR. False is returned only for connect, name resolution, proxy name
    ''' resolution and send failures, and for HTTP errors other than 504.
    ''' </summary>
    Private Function IsCriticalError(ByRef we As WebException)

        Select Case we.Status

            ' Worked example: an HTTP 500 response returns False, while a 504 gateway timeout
            ' falls through to True.
            Case WebExceptionStatus.ProtocolError

                If we.Response IsNot "" Then

                    Dim WebResp As HttpWebResponse = CType(we.Response, HttpWebResponse)
                    Dim respCode As HttpStatusCode = WebResp.StatusCode

                    If respCode <> HttpStatusCode.GatewayTimeout Then
                        Return False
                    End If
                    ' 504 - falls through to return true - transaction status of UNKNOWN
                End If

                Return True

            ' No connection was made, so the gateway cannot have received the request.
            Case WebExceptionStatus.ConnectFailure
                Return False

                ' return false (safe to resend) - connection not made for some reason, nothing was transmitted

            Case WebExceptionStatus.NameResolutionFailure
                Return False

                ' UNABLE TO RESOLVE IP ADDRESS - URL INVALID
                ' NO transaction status is created

            Case WebExceptionStatus.ProxyNameResolutionFailure
                Return False

                ' UNABLE TO RESOLVE IP ADDRESS - URL INVALID
                ' NO transaction status is created

            Case WebExceptionStatus.SendFailure
                Return False

                ' return false (safe to resend) - NOT expecting possible duplicate transaction
                '                                problems.
            Case WebExceptionStatus.ReceiveFailure
                ' From here on, the request was probably transmitted before the failure, so each
                ' of these statuses, and any status not listed, returns True.
                Return True

                ' all conditions below most likely ended with a transmission to the server and a response from
                ' the server before the client timed out or other error occurred.
                ' STATUS SHOULD BE SET TO "UNKNOWN" - so that Void/Refund/Repeat transaction are likely if this occurs.
                ' if this happens, the merchant is expected to perform a search or manually
                ' determine the status of this transaction and NOT attempt to run it again.

            Case WebExceptionStatus.PipelineFailure
                Return True

            Case WebExceptionStatus.RequestCanceled
                Return True

            Case WebExceptionStatus.ConnectionClosed
                Return True

            Case WebExceptionStatus.SecureChannelFailure
                Return True

            Case WebExceptionStatus.ServerProtocolViolation
                Return True

            Case WebExceptionStatus.KeepAliveFailure
                Return True

            Case WebExceptionStatus.Pending
                Return True
            Case WebExceptionStatus.Timeout
                Return True

            ' Statuses not listed above are treated like a possible transmission.
            Case Else
                Return True

        End Select

    End Function

    ''' <summary>
    ''' Worked example: an array holding a and b returns a and b each followed by a newline. A
    ''' Nothing array throws inside the loop, and the empty Catch lets the method return an empty
    ''' string.
    ''' </summary>
    Private Function EnumerateValues(ByRef array() As String)

        Dim sb As StringBuilder = New StringBuilder

        Try

            For Each item As String In array

                sb.Append(item + vbNewLine)

            Next

            Return sb.ToString

        Catch ex As Exception

        Finally

            sb = Nothing

        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Reads the reason-code table from CyberSourceError.xml in the application base directory on
    ''' every call, and writes the message and action of the matching row into the two ByRef
    ''' arguments.
    ''' </summary>
    Private Sub GetMessage(ByRef errCode As String, ByRef ErrMsg As String, ByRef ErrAction As String)

        Dim objDS As New DataSet
        'Read the reason code file from the application Dir
        objDS.ReadXml(AppDomain.CurrentDomain.BaseDirectory & "CyberSourceError.xml")
        Dim drError As DataRow
        ' The filter is built from the code, e.g. ErrorCode='230'. If several rows match, the last
        ' one wins; with none, the arguments keep their incoming values.
        For Each drError In objDS.Tables(0).Select("ErrorCode='" & errCode & "'")
            ErrMsg = drError("ErrorMessage")
            ErrAction = drError("Action")
        Next

    End Sub
    ''' <summary>
    ''' Reads gateway settings. The host URL is chosen by PAYMENT HANDLER SERVER: TEST in any case
    ''' picks HOST URL TEST, anything else picks HOST URL.
    ''' </summary>
    Private Sub SetPaymentHandlerproperties(ByRef htPaymentHandler As Hashtable)

        Try

            PaymentHandlerServer = GetParameterValueFromHashTable(htPaymentHandler, "PAYMENT HANDLER SERVER")
            KeysFolder = GetParameterValueFromHashTable(htPaymentHandler, "KEYS FOLDER")
            TransactionTimeOut = GetParameterValueFromHashTable(htPaymentHandler, "TRANSACTION TIMEOUT")
            RejectedAVSCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_AVS_RESULT_CODES")
            RejectedCVVCodes = GetParameterValueFromHashTable(htPaymentHandler, "REJECTED_CVV_RESULT_CODES")

            ' A missing PAYMENT HANDLER SERVER reads as empty, so the production host key is used.
            If PaymentHandlerServer.ToUpper() = "TEST" Then
                HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL TEST")
            Else
                HostURL = GetParameterValueFromHashTable(htPaymentHandler, "HOST URL")
            End If

        Catch ex As Exception
            ' Any failure, such as a Nothing hashtable, is rethrown with the method name so the
            ' constructor's caller can tell which table was bad.
            Throw New ApplicationException("Error in SetPaymentHandlerProperties :" + ex.Message)
        End Try



    End Sub

    ''' <summary>
    ''' Reads merchant settings. IGNORE_AVS and IGNORE_CVV drive AVS and CVV handling in several
    ''' methods.
    ''' </summary>
    Private Sub SetMerchantProperties(ByRef htMerchant As Hashtable)


        Try

            MerchantCurrency = GetParameterValueFromHashTable(htMerchant, "CURRENCY")
            IgnoreAVS = GetParameterValueFromHashTable(htMerchant, "IGNORE_AVS")
            IgnoreCVV = GetParameterValueFromHashTable(htMerchant, "IGNORE_CVV")
            ForceRefund = GetParameterValueFromHashTable(htMerchant, "FORCED REFUND")
            CcpAuthHoldPeriod = GetParameterValueFromHashTable(htMerchant, "CCP_AUTH_HOLD_PERIOD")

        Catch ex As Exception
            Throw New ApplicationException("Error in SetMerchantProperties :" + ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Looks up a key as given, then with spaces turned into underscores, then with underscores
    ''' turned into spaces. For example KEYS FOLDER also finds KEYS_FOLDER, and IGNORE_AVS also
    ''' finds IGNORE AVS. Keys are compared exactly, so case must match.
    ''' </summary>
    Private Function GetParameterValueFromHashTable(ByVal Table As Hashtable, ByVal ParameterName As String) As String

        If Table.ContainsKey(ParameterName) Then

            Return Table(ParameterName)

        ElseIf ParameterName.Contains(" ") AndAlso Table.ContainsKey(ParameterName.Replace(" ", "_")) Then

            Return Table(ParameterName.Replace(" ", "_"))

        ElseIf ParameterName.Contains("_") AndAlso Table.ContainsKey(ParameterName.Replace("_", " ")) Then

            Return Table(ParameterName.Replace("_", " "))

        Else
            ' A key found in none of its forms yields String.Empty, so later ToUpper calls on
            ' these settings do not fail for a missing key.
            Return String.Empty

        End If

    End Function

    ''' <summary>
    ''' Fails a gateway-approved transaction locally when its AVS code is configured as rejected.
    ''' Callers run it only after TransactionStatus is SUCCESS.
    ''' </summary>
    Private Sub AuthorizeAVS()
        If IgnoreAVS.ToUpper = "Y" Then
            Exit Sub
        ElseIf Not String.IsNullOrEmpty(AVSResponseCode) AndAlso RejectedAVSCodes.Contains(AVSResponseCode) Then

            ' Worked example: with REJECTED_AVS_RESULT_CODES set to N,C and an AVS code of N, the
            ' status becomes FAILED. An empty AVS code never matches.
            TransactionStatus = "FAILED"
            ' A zero amount, as in account verification, gets the message asking the customer to
            ' check the address; otherwise the message says the bank approved but the transaction
            ' was declined locally.
            If TransactionAmount = 0.0 Then
                ResponseMessage = "Your Credit Card cannot be charged at this time. You may have left the street address or postal code blank. Please try again making sure you entered correct street address and postal code. If these are not blank and you still have a problem please try again later."
            Else
                ResponseMessage = "Transaction was approved by the bank. " + vbNewLine + "However, Milerel has declined the transaction due to AVS(address) validation failure !!!" + vbNewLine + "Note this transaction will not be considered during settlement. "
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fails a gateway-approved transaction locally when its CVV result is configured as rejected.
    ''' An absent CVV result is compared as the word NULL, so listing NULL rejects replies without
    ''' one.
    ''' </summary>
    Private Sub AuthorizeCVV()
        Dim strAVSCVVResponse As String = "NULL"
        Dim RejectedCVV As List(Of String) = New List(Of String)

        If IgnoreCVV.ToUpper = "Y" Then
            Exit Sub
        End If
        If Not String.IsNullOrEmpty(CVVResponseCode) Then
            strAVSCVVResponse = CVVResponseCode.ToUpper
        End If

        ' Worked example: a setting of n, NULL becomes the entries N and NULL after upper-casing
        ' and trimming. An empty setting gives one empty entry, which matches no code.
        RejectedCVV = RejectedCVVCodes.ToUpper.Split(",").ToList

        If RejectedCVV.Exists(Function(x) x.Trim = strAVSCVVResponse) Then
            TransactionStatus = "FAILED"
            ' An empty CVV result, like a zero amount, gets the message about a blank CVV2 number
            ' rather than the bank-approved message.
            If TransactionAmount = 0.0 OrElse String.IsNullOrEmpty(CVVResponseCode) Then
                ResponseMessage = "Your Credit Card cannot be charged at this time. You may have left the CVV2 number blank. Please try again making sure you entered the correct CVV2 number. If the number is not blank and you still have a problem please try again later."
            Else
                ResponseMessage = "Transaction was approved by the bank. " + vbNewLine + "However, Milerel has declined the transaction due to CVV2 validation failure !!!" + vbNewLine + "Note this transaction will not be considered during settlement. "
            End If
        End If
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Most properties below store and return their field unchanged. The ones with extra logic are
    ''' CustomerEMail, CreditCardNumber, CreditCardCVV, InstallmentBeginDate and
    ''' ReferenceTransactionType.
    ''' </summary>
    Public Property CustomerFirstName() As String Implements IUniversalPaymentHandler.CustomerFirstName
        Get
            Return _CustomerFirstName
        End Get
        Set(ByVal Value As String)
            _CustomerFirstName = Value
        End Set
    End Property

    Public Property CustomerLastName() As String Implements IUniversalPaymentHandler.CustomerLastName
        Get
            Return _CustomerLastName
        End Get
        Set(ByVal Value As String)
            _CustomerLastName = Value
        End Set
    End Property

    Public Property CustomerStreetLine1() As String Implements IUniversalPaymentHandler.CustomerStreetLine1
        Get
            Return _CustomerStreetLine1
        End Get
        Set(ByVal Value As String)
            _CustomerStreetLine1 = Value
        End Set
    End Property

    Public Property CustomerStreetLine2() As String Implements IUniversalPaymentHandler.CustomerStreetLine2
        Get
            Return _CustomerStreetLine2
        End Get
        Set(ByVal Value As String)
            _CustomerStreetLine2 = Value
        End Set
    End Property

    Public Property CustomerCity() As String Implements IUniversalPaymentHandler.CustomerCity
        Get
            Return _CustomerCity

        End Get
        Set(ByVal Value As String)
            _CustomerCity = Value
        End Set
    End Property

    Public Property CustomerState() As String Implements IUniversalPaymentHandler.CustomerState
        Get
            Return _CustomerState
        End Get
        Set(ByVal Value As String)
            _CustomerState = Value
        End Set
    End Property

    Public Property CustomerPostalCode() As String Implements IUniversalPaymentHandler.CustomerPostalCode
        Get
            Return _CustomerPostalCode
        End Get
        Set(ByVal Value As String)
            _CustomerPostalCode = Value
        End Set
    End Property

    Public Property CustomerCountry() As String Implements IUniversalPaymentHandler.CustomerCountry
        Get
            Return _CustomerCountry

        End Get
        Set(ByVal Value As String)
            _CustomerCountry = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a fixed placeholder address when none was set, so billTo.email is never empty for
    ''' the types that send billing data.
    ''' </summary>
    Public Property CustomerEMail() As String Implements IUniversalPaymentHandler.CustomerEMail
        Get
            If String.IsNullOrEmpty(_CustomerEMail) Then
                Return "null@cybersource.com "
            Else
                Return _CustomerEMail
            End If

        End Get
        Set(ByVal Value As String)
            _CustomerEMail = Value
        End Set
    End Property

    Public Property CustomerPhone() As String Implements IUniversalPaymentHandler.CustomerPhone
        Get
            Return _CustomerPhone
        End Get
        Set(ByVal Value As String)
            _CustomerPhone = Value
        End Set
    End Property

    Public Property CustomerIPAddress() As String Implements IUniversalPaymentHandler.CustomerIPAddress
        Get
            Return _CustomerIPAddress
        End Get
        Set(ByVal Value As String)
            _CustomerIPAddress = Value
        End Set
    End Property
    Public Property ServerIPAddress() As String Implements IUniversalPaymentHandler.ServerIPAddress

        Get
            Return _ServerIPAddress
        End Get
        Set(ByVal Value As String)
            _ServerIPAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the value as given and the getter returns Encryption.Decrypt of it, so
    ''' callers assign the form Decrypt expects. FillValues sets it to Nothing after use.
    ''' </summary>
    Public Property CreditCardNumber() As String Implements IUniversalPaymentHandler.CreditCardNumber
        Get
            Return Encryption.Decrypt(_creditCardNumber)
        End Get
        Set(ByVal Value As String)
            _creditCardNumber = Value
        End Set
    End Property

    Public Property CreditCardExpMonth() As String Implements IUniversalPaymentHandler.CreditCardExpMonth
        Get
            Return _creditCardExpMonth
        End Get
        Set(ByVal Value As String)
            _creditCardExpMonth = Value
        End Set
    End Property

    Public Property CreditCardExpYear() As String Implements IUniversalPaymentHandler.CreditCardExpYear
        Get
            Return _creditCardExpYear
        End Get
        Set(ByVal Value As String)
            _creditCardExpYear = Value
        End Set
    End Property

    ''' <summary>
    ''' Same stored-versus-decrypted pattern as CreditCardNumber, also cleared by FillValues.
    ''' </summary>
    Public Property CreditCardCVV() As String Implements IUniversalPaymentHandler.CreditCardCVV
        Get
            Return Encryption.Decrypt(_creditCardCVV)
        End Get
        Set(ByVal Value As String)
            _creditCardCVV = Value
        End Set
    End Property

    Public Property TransactionCurrency() As String Implements IUniversalPaymentHandler.TransactionCurrency
        Get
            Return _TransactionCurrency
        End Get
        Set(ByVal Value As String)
            _TransactionCurrency = Value
        End Set
    End Property

    ''' <summary>
    ''' AccountVerificationTransaction sets this to zero, which AuthorizeAVS and AuthorizeCVV use to
    ''' choose their messages.
    ''' </summary>
    Public Property TransactionAmount() As Decimal Implements IUniversalPaymentHandler.TransactionAmount
        Get
            Return _transactionAmount
        End Get
        Set(ByVal Value As Decimal)
            _transactionAmount = Value
        End Set
    End Property

    Public Property RoutingNumber() As String Implements IUniversalPaymentHandler.RoutingNumber
        Get
            Return _routingNumber
        End Get
        Set(ByVal Value As String)
            _routingNumber = Value
        End Set
    End Property

    Public Property AccountNumber() As String Implements IUniversalPaymentHandler.AccountNumber
        Get
            Return _accountNumber
        End Get
        Set(ByVal Value As String)
            _accountNumber = Value
        End Set
    End Property

    Public Property AccountType() As String Implements IUniversalPaymentHandler.AccountType
        Get
            Return _accountType
        End Get
        Set(ByVal Value As String)
            _accountType = Value
        End Set
    End Property

    Public Property CheckNumber() As String Implements IUniversalPaymentHandler.CheckNumber
        Get
            Return _checkNumber
        End Get
        Set(ByVal Value As String)
            _checkNumber = Value
        End Set
    End Property

    Public Property CheckType() As String Implements IUniversalPaymentHandler.CheckType
        Get
            Return _checkType
        End Get
        Set(ByVal Value As String)
            _checkType = Value
        End Set
    End Property

    Public Property DriverLicenseNumber() As String Implements IUniversalPaymentHandler.DriverLicenseNumber
        Get
            Return _driverLicenseNumber
        End Get
        Set(ByVal Value As String)
            _driverLicenseNumber = Value
        End Set
    End Property

    Public Property DriverLicenseStateCode() As String Implements IUniversalPaymentHandler.DriverLicenseStateCode
        Get
            Return _driverLicenseStateCode
        End Get
        Set(ByVal Value As String)
            _driverLicenseStateCode = Value
        End Set
    End Property

    Public Property SSN() As String Implements IUniversalPaymentHandler.SSN
        Get
            Return _ssn
        End Get
        Set(ByVal Value As String)
            _ssn = Value
        End Set
    End Property

    Public Property BirthDate() As Date Implements IUniversalPaymentHandler.BirthDate
        Get
            Return _birthDate
        End Get
        Set(ByVal Value As Date)
            _birthDate = Value
        End Set
    End Property

    Public Property MerchantLogon() As String Implements IUniversalPaymentHandler.MerchantLogon
        Get
            Return _MerchantLogon
        End Get
        Set(ByVal Value As String)
            _MerchantLogon = Value
        End Set
    End Property

    ''' <summary>
    ''' Write-only: it is read only inside this class, for capture, verbal capture and reversal
    ''' requests.
    ''' </summary>
    Public WriteOnly Property AuthReference() As String Implements IUniversalPaymentHandler.AuthReference

        Set(ByVal Value As String)
            _AuthReference = Value
        End Set
    End Property

    Public WriteOnly Property VerbalAuthorizationCode() As String Implements IUniversalPaymentHandler.VerbalAuthorizationCode


        Set(ByVal Value As String)
            _VerbalAuthorizationCode = Value
        End Set
    End Property
    Public WriteOnly Property CaptureReference() As String Implements IUniversalPaymentHandler.CaptureReference


        Set(ByVal Value As String)
            _CaptureReference = Value
        End Set
    End Property

    Public Property CalnenixReferenceCode() As String Implements IUniversalPaymentHandler.CalnenixReferenceCode
        Get
            Return _CalnenixReferenceCode
        End Get
        Set(ByVal Value As String)
            _CalnenixReferenceCode = Value
        End Set
    End Property

    Public Property CalnenixCustomerIDReference() As String Implements IUniversalPaymentHandler.CalnenixCustomerIDReference
        Get
            Return _calnenixCustomerIDReference
        End Get
        Set(ByVal Value As String)
            _calnenixCustomerIDReference = Value
        End Set
    End Property

    Public Property CalnenixOrderNoReference() As String Implements IUniversalPaymentHandler.CalnenixOrderNoReference
        Get
            Return _calnenixOrderNoReference
        End Get
        Set(ByVal Value As String)
            _calnenixOrderNoReference = Value
        End Set
    End Property

    Public Property CalnenixUser() As String Implements IUniversalPaymentHandler.CalnenixUser
        Get
            Return _CalnenixUser
        End Get
        Set(ByVal Value As String)
            _CalnenixUser = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent as the token of the earlier request in captures, reversals, credits and reference
    ''' profiles; it must match the reference used alongside it.
    ''' </summary>
    Public Property OriginalRequestToken() As String Implements IUniversalPaymentHandler.OriginalRequestToken
        Get
            Return _originalrequestToken
        End Get
        Set(ByVal Value As String)
            _originalrequestToken = Value
        End Set
    End Property
    ''' <summary>
    ''' CustomerProfileTransaction reads it to choose new, update or reference mode.
    ''' </summary>
    Public Property OriginalTransactionReference() As String Implements IUniversalPaymentHandler.OriginalTransactionReference
        Get
            Return _originalTransactionReference
        End Get
        Set(ByVal Value As String)
            _originalTransactionReference = Value
        End Set
    End Property
    Public Property Action() As String Implements IUniversalPaymentHandler.Action
        Get
            Return _Action
        End Get
        Set(ByVal Value As String)
            _Action = Value
        End Set
    End Property
    Public Property ProfileID() As String Implements IUniversalPaymentHandler.ProfileID
        Get
            Return _ProfileID
        End Get
        Set(ByVal Value As String)
            _ProfileID = Value
        End Set
    End Property

    Public Property ProfileName() As String Implements IUniversalPaymentHandler.ProfileName
        Get
            Return _ProfileName
        End Get
        Set(ByVal Value As String)
            _ProfileName = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text: the setter converts the Date with the current culture and the getter parses
    ''' it back with CDate.
    ''' </summary>
    Public Property InstallmentBeginDate() As Date Implements IUniversalPaymentHandler.InstallmentBeginDate
        Get
            Return CDate(_InstallmentBeginDate)
        End Get
        Set(ByVal Value As Date)
            _InstallmentBeginDate = Value
        End Set
    End Property

    Public Property PayPeriod() As String Implements IUniversalPaymentHandler.PayPeriod
        Get
            Return _PayPeriod
        End Get
        Set(ByVal Value As String)
            _PayPeriod = Value
        End Set
    End Property

    Public Property Term() As Integer Implements IUniversalPaymentHandler.Term
        Get
            Return _Term
        End Get
        Set(ByVal Value As Integer)
            _Term = Value
        End Set
    End Property

    Public Property OptinalTransaction() As String Implements IUniversalPaymentHandler.OptinalTransaction
        Get
            Return _OptinalTransaction
        End Get
        Set(ByVal Value As String)
            _OptinalTransaction = Value
        End Set
    End Property
    Public Property OptinalTransactionAmount() As Decimal Implements IUniversalPaymentHandler.OptinalTransactionAmount
        Get
            Return _OptinalTransactionAmount
        End Get
        Set(ByVal Value As Decimal)
            _OptinalTransactionAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Comparing a String to Nothing in Visual Basic is also true for an empty string, so both
    ''' Nothing and empty return String.Empty. This lets tests such as &lt;&gt; CREDIT work without
    ''' null checks.
    ''' </summary>
    Public Property ReferenceTransactionType() As String Implements IUniversalPaymentHandler.ReferenceTransactionType
        Get
            If _ReferenceTransactionType = Nothing Then
                Return String.Empty
            Else
                Return _ReferenceTransactionType
            End If
        End Get
        Set(ByVal Value As String)
            _ReferenceTransactionType = Value
        End Set
    End Property

    ''' <summary>
    ''' Sent as card.cardType only by CustomerProfileTransaction.
    ''' </summary>
    Public Property CardType() As String Implements IUniversalPaymentHandler.CardType
        Get
            Return _CardType
        End Get
        Set(ByVal Value As String)
            _CardType = Value
        End Set
    End Property
    Public Property TokenizeSale() As Boolean Implements IUniversalPaymentHandler.TokenizeSale
        Get
            Return _TokenizeSale
        End Get
        Set(ByVal value As Boolean)
            _TokenizeSale = value
        End Set
    End Property
    'Response parameters
    Public Property AuthorizationCode() As String Implements IUniversalPaymentHandler.AuthorizationCode
        Get
            Return _AuthorizationCode
        End Get
        Set(ByVal Value As String)
            _AuthorizationCode = Value
        End Set
    End Property

    Public Property TransactionReference() As String Implements IUniversalPaymentHandler.TransactionReference
        Get
            Return _TransactionReference
        End Get
        Set(ByVal Value As String)
            _TransactionReference = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the reply's top-level reason code; not changed by the exception handlers.
    ''' </summary>
    Public Property ResponseCode() As String Implements IUniversalPaymentHandler.ResponseCode
        Get
            Return _ResponseCode
        End Get
        Set(ByVal Value As String)
            _ResponseCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Set to the reply decision on an approved reply, then replaced with a customer message when
    ''' AuthorizeAVS or AuthorizeCVV rejects the transaction.
    ''' </summary>
    Public Property ResponseMessage() As String Implements IUniversalPaymentHandler.ResponseMessage
        Get
            Return _ResponseMessage
        End Get
        Set(ByVal Value As String)
            _ResponseMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Compared by AuthorizeAVS against the rejected AVS codes after an approved reply.
    ''' </summary>
    Public Property AVSResponseCode() As String Implements IUniversalPaymentHandler.AVSResponseCode
        Get
            Return _AVSResponseCode
        End Get
        Set(ByVal Value As String)
            _AVSResponseCode = Value
        End Set
    End Property

    Public Property CVVResponseCode() As String Implements IUniversalPaymentHandler.CVVResponseCode
        Get
            Return _CVVResponseCode
        End Get
        Set(ByVal Value As String)
            _CVVResponseCode = Value
        End Set
    End Property
    Public Property ZIPResponseCode() As String Implements IUniversalPaymentHandler.ZIPResponseCode
        Get
            Return _ZIPResponseCode
        End Get
        Set(ByVal Value As String)
            _ZIPResponseCode = Value
        End Set
    End Property

    ''' <summary>
    ''' Ends each operation as the local time the reply arrived, which replaces the value parsed
    ''' from the reply.
    ''' </summary>
    Public Property AuthorizationTime() As Date Implements IUniversalPaymentHandler.AuthorizationTime
        Get
            Return _AuthorizationTime
        End Get
        Set(ByVal Value As Date)
            _AuthorizationTime = Value
        End Set
    End Property


    Public Property AuthorizationTimeTaken() As String Implements IUniversalPaymentHandler.AuthorizationTimeTaken
        Get
            Return _AuthorizationTimeTaken
        End Get
        Set(ByVal Value As String)
            _AuthorizationTimeTaken = Value
        End Set
    End Property

    ''' <summary>
    ''' Callers read this after each operation for the full summary or the error text.
    ''' </summary>
    Public Property AuthorizationLog() As String Implements IUniversalPaymentHandler.AuthorizationLog
        Get
            Return _AuthorizationLog
        End Get
        Set(ByVal Value As String)
            _AuthorizationLog = Value
        End Set
    End Property

    ''' <summary>
    ''' Callers read this to learn the outcome: SUCCESS, FAILED, ERROR, UNKNOWN or a raw decision.
    ''' </summary>
    Public Property TransactionStatus() As String Implements IUniversalPaymentHandler.TransactionStatus
        Get
            Return _TransactionStatus
        End Get
        Set(ByVal Value As String)
            _TransactionStatus = Value
        End Set
    End Property

    Public Property ProcessorReconciliationID() As String Implements IUniversalPaymentHandler.ProcessorReconciliationID
        Get
            Return _processorReconciliationID
        End Get
        Set(ByVal Value As String)
            _processorReconciliationID = Value
        End Set
    End Property

    ''' <summary>
    ''' Captures, reversals and credits need this value from an earlier reply, passed back in
    ''' through OriginalRequestToken.
    ''' </summary>
    Public Property RequestToken() As String Implements IUniversalPaymentHandler.RequestToken
        Get
            Return _requestToken
        End Get
        Set(ByVal Value As String)
            _requestToken = Value
        End Set
    End Property

    Public Property ProcessorResponseCode() As String Implements IUniversalPaymentHandler.ProcessorResponseCode
        Get
            Return _ProcessorResponseCode
        End Get
        Set(ByVal Value As String)
            _ProcessorResponseCode = Value
        End Set
    End Property
    Public Property ProcessorResponseMessage() As String Implements IUniversalPaymentHandler.ProcessorResponseMessage
        Get
            Return _ProcessorResponseMessage
        End Get
        Set(ByVal Value As String)
            _ProcessorResponseMessage = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing rather than an empty dictionary, so callers must check for null before
    ''' reading it.
    ''' </summary>
    Public Function GetAdditionalResponses() As System.Collections.Generic.IDictionary(Of String, String) Implements IUniversalPaymentHandler.GetAdditionalResponses
        Return Nothing
    End Function
#End Region

End Class
