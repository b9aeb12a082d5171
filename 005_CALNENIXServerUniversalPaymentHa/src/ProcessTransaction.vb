Imports CALNENIX.Server.UniversalPaymentHandler.Messages
Imports System.Net
Imports System.Net.Sockets
Imports CALNENIX.Server.PaymentHandler
Imports CALNENIX.Common


''' <summary>
''' Routes one payment request to a processor handler chosen by name. Both the request and the
''' handler are late-bound Objects, so a misspelled member fails only at run time. The response
''' and its log live for the whole instance, so use one instance per transaction.
''' </summary>
Public Class ProcessTransaction
    Private oRequest As Object
    Private oResponse As Response = New Response()
    Private oHandler As Object

#Region "Constructors"
    ''' <summary>
    ''' Used in .NET
    ''' </summary>
    ''' <param name="_Request"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal _Request As Object)
        ' Init runs in the constructor, so an unknown handler assembly or a DNS failure throws
        ' here, before any transaction method can be called.
        oRequest = _Request
        ' The log must start as an empty string rather than Nothing, because every public
        ' method tests its Length to decide whether validation failed.
        oResponse.AuthorizationLog = ""
        Init()
    End Sub

#End Region

#Region "Public Functions"

#Region "By .NET Application"

    ''' <summary>
    ''' Every public method follows the same order: validate, return early if the log is
    ''' non-empty, call the handler, then copy its results. SetResponseProperties replaces the
    ''' validation log with the handler's own log. If a non-empty log is left by an earlier
    ''' call, later calls on this instance return without reaching the handler.
    ''' </summary>
    Public Function AuthorizeTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate Authorization process with the selected payment handler
        oHandler.AuthorizeTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function
    Public Function SettleTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate Settlement process with the selected payment handler
        oHandler.SettleTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    ''' <summary>
    ''' CaptureReference is copied only when TransactionType is "CREDIT". The type set on the
    ''' request, not the method called, decides which fields reach the handler.
    ''' </summary>
    Public Function CreditTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate Credit process with the selected payment handler
        oHandler.CreditTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    ''' <summary>
    ''' A zero amount and an empty currency both pass validation for "VOID-PRE-SALE", but
    ''' AuthReference is still required.
    ''' </summary>
    Public Function VoidAuthorization() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate Void process with the selected payment handler
        oHandler.VoidAuthorizedTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    ''' <summary>
    ''' VerbalAuthorizationCode is copied and checked only when TransactionType is
    ''' "MANUAL-AUTH".
    ''' </summary>
    Public Function ManualAuthorization() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate Manual Authorization process with the selected payment handler
        oHandler.ManualAuthorizeTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    Public Function RecurringBillingTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate Recurring Billing with the selected payment handler
        oHandler.RecurringBillingTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    Public Function ReferenceTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate the reference transaction with the selected payment handler
        oHandler.ReferenceTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    Public Function CustomerProfileTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate the customer profile transaction with the selected payment handler
        oHandler.CustomerProfileTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse

    End Function

    Public Function InquiryTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate the inquiry transaction with the selected payment handler
        oHandler.InquiryTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse
    End Function

    ''' <summary>
    ''' Bank and identity fields are copied and validated only when TransactionType is "ECHECK".
    ''' Card and PayPal fields are not checked for this type.
    ''' </summary>
    Public Function eCheckTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate the eCheck transaction with the selected payment handler
        oHandler.eCheckTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse
    End Function
    Public Function AccountVerificationTransaction() As Object
        'Retrieve the payment handler object & validate the transaction request
        ValidatePaymentHandlerTransactionData()
        If oResponse.AuthorizationLog.Length > 0 Then
            Return oResponse
        End If

        'Initiate the account verification transaction with the selected payment handler
        oHandler.AccountVerificationTransaction()

        'Get the result data and return to the calling application
        SetResponseProperties()
        Return oResponse
    End Function
#End Region

#Region "By SOAP Service"

#End Region

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' The handler name is matched exactly against the built-in names. Any other name is loaded
    ''' by convention. For example, "FOO" loads class CALNENIX.Server.PaymentHandler.FOO from
    ''' CALNENIX.Server.PaymentHandler.FOO.dll.
    ''' </summary>
    Private Sub Init()
        Dim sHandlerAssemblyName As String = Nothing
        'Create the corresponding payment handler object instance and populate the credentials
        If oRequest.PaymentHandler = "VERISIGN" Then
            oHandler = New CALNENIX.Server.PaymentHandler.VeriSign(oRequest.htPaymentHandler, oRequest.htMerchant)
        ElseIf oRequest.PaymentHandler = "CYBERSOURCE" Then
            oHandler = New CALNENIX.Server.PaymentHandler.CyberSource(oRequest.htPaymentHandler, oRequest.htMerchant)
        ElseIf oRequest.PaymentHandler = "JETPAY" Then
            oHandler = New CALNENIX.Server.PaymentHandler.JetPay(oRequest.htPaymentHandler, oRequest.htMerchant)
        ElseIf oRequest.PaymentHandler = "VANTIV" Then
            oHandler = New CALNENIX.Server.PaymentHandler.Vantiv(oRequest.htPaymentHandler, oRequest.htMerchant)
        ElseIf oRequest.PaymentHandler = "PAYPAL" Then
            oHandler = New CALNENIX.Server.PaymentHandler.PayPalExpressCheckout(oRequest.htPaymentHandler, oRequest.htMerchant)
        Else
            ' A default loading strategy is installed only when none is set, so a strategy set
            ' earlier by the host is kept.
            If (CALNENIX.ExecutionEnvironment.Security.SecureAssemblyLoadingUtility.SecureAssemblyLoadingStrategy Is Nothing) Then
                CALNENIX.ExecutionEnvironment.Security.SecureAssemblyLoadingUtility.SecureAssemblyLoadingStrategy = New CALNENIX.ExecutionEnvironment.Security.DummyAssemblyLoadingStrategy
            End If
            sHandlerAssemblyName = "CALNENIX.Server.PaymentHandler." & oRequest.PaymentHandler & ".dll"

            oHandler = CALNENIX.Shared.Algorithms.GeneralUtilityFunctions.InstantiateClassInstance(sHandlerAssemblyName, "CALNENIX.Server.PaymentHandler." & oRequest.PaymentHandler, New Object() {oRequest.htPaymentHandler, oRequest.htMerchant})
            ' Both branches either assign a handler or throw, so the constructor never
            ' finishes with oHandler unset.
            If oHandler Is Nothing Then
                Throw New Exception("Error: Check the assembly name and path. Also, make sure the assembly class name case matches to the interface name defined in the interface screen(App014).")
            End If
        End If

        'Populates the merchant login information
        oHandler.MerchantLogon = oRequest.MerchantLogon

        'Populates customer information
        oHandler.CustomerFirstName = oRequest.CustomerFirstName
        oHandler.CustomerLastName = oRequest.CustomerLastName
        oHandler.CustomerStreetLine1 = oRequest.CustomerStreetLine1
        oHandler.CustomerStreetLine2 = oRequest.CustomerStreetLine2
        oHandler.CustomerCity = oRequest.CustomerCity
        oHandler.CustomerState = oRequest.CustomerState
        oHandler.CustomerPostalCode = oRequest.CustomerPostalCode
        oHandler.CustomerCountry = oRequest.CustomerCountry
        oHandler.CustomerPhone = oRequest.CustomerPhone
        oHandler.CustomerEMail = oRequest.CustomerEMail
        oHandler.CustomerIPAddress = oRequest.CustomerIPAddress

        'Populates the credit card/ paypal information
        If oRequest.IsPaypalSelected Then
            ' Only one payment method is copied. With PayPal selected, the card fields keep
            ' the handler's defaults, and the reverse also holds.
            oHandler.IsPaypalSelected = oRequest.IsPaypalSelected
            oHandler.PaypalToken = oRequest.PaypalToken
            oHandler.PaypalPayorId = oRequest.PaypalPayorId
            oHandler.PaypalTransactionId = oRequest.PaypalTransactionId
        Else
            oHandler.CreditCardNumber = oRequest.CreditCardNumber
            oHandler.CreditCardExpYear = oRequest.CreditCardExpYear
            oHandler.CreditCardExpMonth = oRequest.CreditCardExpMonth
            oHandler.CreditCardCVV = oRequest.CreditCardCVV
            oHandler.CardType = oRequest.CardType
        End If

        'Populates the transaction currency and amount
        oHandler.TransactionCurrency = oRequest.TransactionCurrency
        oHandler.TransactionAmount = oRequest.TransactionAmount
        'Populates the original request token
        oHandler.OriginalRequestToken = oRequest.OriginalRequestToken
        'Populates the token sale
        oHandler.TokenizeSale = oRequest.TokenizeSale


        ' Only the fields for the request's TransactionType are copied. "PRE-SALE" and
        ' unlisted types get no extra fields.
        If (oRequest.TransactionType = "SALE") OrElse (oRequest.TransactionType = "VOID-PRE-SALE") Then
            oHandler.AuthReference = oRequest.AuthReference
        ElseIf oRequest.TransactionType = "CREDIT" Then
            oHandler.CaptureReference = oRequest.CaptureReference
        ElseIf oRequest.TransactionType = "MANUAL-AUTH" Then
            oHandler.AuthReference = oRequest.AuthReference
            oHandler.VerbalAuthorizationCode = oRequest.VerbalAuthorizationCode
        ElseIf oRequest.TransactionType = "RECURRING-BILLING" Then
            oHandler.Action = oRequest.Action
            oHandler.ProfileName = oRequest.ProfileName
            oHandler.InstallmentBeginDate = oRequest.InstallmentBeginDate
            oHandler.PayPeriod = oRequest.PayPeriod
            oHandler.Term = oRequest.Term
            oHandler.OptinalTransaction = oRequest.OptinalTransaction
            oHandler.OptinalTransactionAmount = oRequest.OptinalTransactionAmount
        ElseIf oRequest.TransactionType = "REFERENCE-TRANSACTION" Then
            oHandler.ProfileID = oRequest.ProfileID
            oHandler.ReferenceTransactionType = oRequest.ReferenceTransactionType
        ElseIf oRequest.TransactionType = "CUSTOMER-PROFILE" Then
            oHandler.OriginalTransactionReference = oRequest.OriginalTransactionReference
            ' This repeats the assignment made just after the amount, with the same value.
            oHandler.OriginalRequestToken = oRequest.OriginalRequestToken
            oHandler.CardType = oRequest.CardType
        ElseIf oRequest.TransactionType = "ACCOUNT-VERIFICATION" Then
            oHandler.OriginalTransactionReference = oRequest.OriginalTransactionReference
            oHandler.OriginalRequestToken = oRequest.OriginalRequestToken
        ElseIf oRequest.TransactionType = "INQUIRE" Then
            oHandler.OriginalTransactionReference = oRequest.OriginalTransactionReference
        ElseIf oRequest.TransactionType = "ECHECK" Then
            oHandler.RoutingNumber = oRequest.RoutingNumber
            oHandler.AccountNumber = oRequest.AccountNumber
            oHandler.AccountType = oRequest.AccountType
            oHandler.CheckNumber = oRequest.CheckNumber
            oHandler.CheckType = oRequest.CheckType
            oHandler.DriverLicenseNumber = oRequest.DriverLicenseNumber
            oHandler.DriverLicenseStateCode = oRequest.DriverLicenseStateCode
            oHandler.SSN = oRequest.SSN
            oHandler.BirthDate = oRequest.BirthDate
        End If

        'Customer reference for the transaction
        oHandler.CalnenixReferenceCode = oRequest.CalnenixReferenceCode
        oHandler.CalnenixCustomerIDReference = oRequest.CalnenixCustomerIDReference
        oHandler.CalnenixOrderNoReference = oRequest.CalnenixOrderNoReference
        oHandler.CalnenixUser = oRequest.CalnenixUser

        'Retrieve the IP address of the intermediate/application server and send it to the handler
        Dim IP As IPAddress
        ' Only the first non-IPv6 address is sent. Both enums use the member name
        ' "InterNetworkV6", so comparing the names works across the two enum types. If the
        ' host has only IPv6 addresses, ServerIPAddress is left unset.
        For Each IP In Dns.GetHostEntry(Dns.GetHostName).AddressList
            If IP.AddressFamily.ToString <> ProtocolFamily.InterNetworkV6.ToString Then
                oHandler.ServerIPAddress = IP.ToString
                Exit For
            End If
        Next

        'Populates the extended data
        oHandler.ExtendedData = oRequest.ExtendedData
    End Sub

    ''' <summary>
    ''' The response's AuthorizationLog is overwritten here, so validation messages never
    ''' survive a call that reached the handler.
    ''' </summary>
    Private Sub SetResponseProperties()
        oResponse.AuthorizationCode = oHandler.AuthorizationCode
        oResponse.AuthorizationLog = oHandler.AuthorizationLog
        oResponse.AuthorizationTime = oHandler.AuthorizationTime
        oResponse.AuthorizationTimeTaken = oHandler.AuthorizationTimeTaken
        oResponse.AVSResponseCode = oHandler.AVSResponseCode
        oResponse.CVVResponseCode = oHandler.CVVResponseCode
        oResponse.ZIPResponseCode = oHandler.ZIPResponseCode
        oResponse.ProcessorReconciliationID = oHandler.ProcessorReconciliationID
        oResponse.ResponseCode = oHandler.ResponseCode
        oResponse.ResponseMessage = oHandler.ResponseMessage
        oResponse.TransactionReference = oHandler.TransactionReference
        oResponse.TransactionStatus = oHandler.TransactionStatus
        oResponse.RequestToken = oHandler.RequestToken
        oResponse.ProcessorResponseCode = oHandler.ProcessorResponseCode
        oResponse.ProcessorResponseMessage = oHandler.ProcessorResponseMessage
        oResponse.SetAdditionalResponses(oHandler.GetAdditionalResponses())

    End Sub

    'Validates all inputs that were passed before processing any of the request
    Private Function ValidatePaymentHandlerTransactionData() As Boolean
        ' This returns before any field check, leaving a single message.
        If oHandler Is Nothing Then
            oResponse.AuthorizationLog = "Unsupported payment handler"
            oResponse.TransactionStatus = "FAILED"
            Return False
        End If
        'Checks for all the mandatory transaction parameters and its values
        If String.IsNullOrEmpty(oRequest.PaymentHandler) Then
            ' This first message is assigned rather than appended. Every later message adds a
            ' leading newline, so when the handler name is present the log begins with a line
            ' break. For example, a missing logon and a zero amount give NewLine + "Missing
            ' merchant logon" + NewLine + "Missing transaction amount".
            oResponse.AuthorizationLog = "Invalid payment handler"
        End If

        If String.IsNullOrEmpty(oRequest.MerchantLogon) Then
            oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing merchant logon"
        End If

        ' A name is missing only when both first and last names are empty.
        If String.IsNullOrEmpty(oRequest.CustomerFirstName) AndAlso String.IsNullOrEmpty(oRequest.CustomerLastName) Then
            If IsCustomerSpecificInfoRequired(oRequest) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing customer name"
            End If
        End If


        ' VERISIGN and VANTIV are exempt from the street address check. Either street line
        ' satisfies it.
        If oRequest.PaymentHandler <> "VERISIGN" AndAlso Not Utilities.StringsEqual(oRequest.PaymentHandler, "VANTIV", True) AndAlso String.IsNullOrEmpty(oRequest.CustomerStreetLine1) AndAlso String.IsNullOrEmpty(oRequest.CustomerStreetLine2) Then
            If IsCustomerSpecificInfoRequired(oRequest) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing street address line"
            End If
        End If

        '--- VALIDATION FOR E-CHECK TRANSACTION ---
        If (oRequest.TransactionType = "ECHECK") Then
            If String.IsNullOrEmpty(oRequest.RoutingNumber) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing bank routing number"
            End If

            If String.IsNullOrEmpty(oRequest.AccountNumber) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing bank account number"
            End If

            If String.IsNullOrEmpty(oRequest.CheckType) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing check type"
            End If

            ' Only VERISIGN adds check-number and identity rules for e-checks.
            If oRequest.PaymentHandler = "VERISIGN" Then
                If String.IsNullOrEmpty(oRequest.CheckNumber) Then
                    oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing check number"
                End If

                ' Check type "C" needs the SSN field, reported as a federal tax ID. Type "P"
                ' without an SSN needs a driver license number and then its state code, and
                ' only the first missing one of those two is reported.
                If oRequest.CheckType = "C" AndAlso String.IsNullOrEmpty(oRequest.SSN) Then
                    oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing federal tax ID"
                ElseIf oRequest.CheckType = "P" AndAlso String.IsNullOrEmpty(oRequest.SSN) Then
                    If String.IsNullOrEmpty(oRequest.DriverLicenseNumber) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing driver license number"
                    ElseIf String.IsNullOrEmpty(oRequest.DriverLicenseStateCode) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing driver license state code"
                    End If
                End If
            End If
        Else
            'Checks for the credit card transactions
            If IsCustomerSpecificInfoRequired(oRequest) Then
                ' Card or PayPal details are required only when IsCustomerSpecificInfoRequired
                ' is true. A plain "SALE", for example, needs none of them.
                If oRequest.IsPaypalSelected Then
                    If String.IsNullOrEmpty(oRequest.PaypalToken) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing Paypal Token"
                    End If
                    If String.IsNullOrEmpty(oRequest.PaypalPayorId) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing Paypal Payor Id"
                    End If
                    If String.IsNullOrEmpty(oRequest.PaypalTransactionId) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing Paypal Transaction Id"
                    End If
                Else
                    If String.IsNullOrEmpty(oRequest.CreditCardNumber) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing credit card number"
                    End If

                    If String.IsNullOrEmpty(oRequest.CreditCardExpYear) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing credit card expiration year"
                    End If

                    If String.IsNullOrEmpty(oRequest.CreditCardExpMonth) Then
                        oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing credit card expiration month"
                    End If
                End If
            End If
        End If

        'Add any other business rules required, that need to be validated before calling payment handler
        If oRequest.TransactionAmount = 0 AndAlso (oRequest.TransactionType <> "VOID-PRE-SALE") AndAlso (oRequest.TransactionType <> "INQUIRE") AndAlso (oRequest.TransactionType <> "ACCOUNT-VERIFICATION") Then
            ' A zero amount is allowed only for "VOID-PRE-SALE", "INQUIRE" and
            ' "ACCOUNT-VERIFICATION".
            oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing transaction amount"
        End If

        ' The currency may be empty for "VOID-PRE-SALE", "INQUIRE" and "ECHECK". An e-check
        ' still needs a non-zero amount.
        If String.IsNullOrEmpty(oRequest.TransactionCurrency) AndAlso (oRequest.TransactionType <> "VOID-PRE-SALE") AndAlso (oRequest.TransactionType <> "INQUIRE") AndAlso (oRequest.TransactionType <> "ECHECK") Then
            oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing transaction currency code"
        End If

        ' AndAlso binds tighter than OrElse, so this holds exactly for "SALE" and
        ' "VOID-PRE-SALE". Both need the authorization reference.
        If (oRequest.TransactionType = "SALE") OrElse (oRequest.TransactionType = "VOID-PRE-SALE") AndAlso (oRequest.TransactionType <> "CREDIT") Then
            If String.IsNullOrEmpty(oRequest.AuthReference) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing authorization reference code to conduct the settlement"
            End If
        ElseIf (oRequest.TransactionType = "MANUAL-AUTH") Then
            If String.IsNullOrEmpty(oRequest.VerbalAuthorizationCode) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing Verbal Authorization Code"
            End If

        ElseIf (oRequest.TransactionType = "CUSTOMER-PROFILE") AndAlso (oRequest.PaymentHandler = "CYBERSOURCE") Then
            ' Card type is required for customer profiles only when the handler is
            ' CYBERSOURCE.
            If String.IsNullOrEmpty(oRequest.CardType) Then
                oResponse.AuthorizationLog = oResponse.AuthorizationLog + Environment.NewLine + "Missing Credit Card Type"
            End If
        End If

        ' Callers decide by the log's length, not by this return value.
        If oResponse.AuthorizationLog.Length > 0 Then
            oResponse.TransactionStatus = "FAILED"
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True for "PRE-SALE", "RECURRING-BILLING", "ECHECK" and "MANUAL-AUTH". For
    ''' "CUSTOMER-PROFILE" and "ACCOUNT-VERIFICATION" it returns True only when no
    ''' OriginalTransactionReference is given. All other types return False, so name, address
    ''' and payment details go unchecked for them. The parameter shadows the field of the same
    ''' name.
    ''' </summary>
    Private Function IsCustomerSpecificInfoRequired(ByVal oRequest As Object) As Boolean
        'Customer extra information is required for the below mentioned transactions
        If (oRequest.TransactionType <> "PRE-SALE") AndAlso (oRequest.TransactionType <> "RECURRING-BILLING") AndAlso (oRequest.TransactionType <> "ECHECK") AndAlso (oRequest.TransactionType <> "MANUAL-AUTH") Then
            If (oRequest.TransactionType <> "CUSTOMER-PROFILE") AndAlso (oRequest.TransactionType <> "ACCOUNT-VERIFICATION") Then
                Return False
            ElseIf (String.IsNullOrEmpty(oRequest.OriginalTransactionReference)) Then
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If
    End Function

#End Region

End Class
