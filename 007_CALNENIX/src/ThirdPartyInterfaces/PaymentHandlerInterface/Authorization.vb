' Builds an authorization request from card holder, card or PayPal, amount and merchant values set
' through write-only properties, and sends it synchronously through the application's current
' delivery strategy. Process follows the same order as account verification: look up the handler
' parameters, validate, look up the merchant setup for that handler, require both lookups to
' return entries, attach extended data, then dispatch. Validation here is stricter: it always
' requires a last name, a positive amount, a reference code and a merchant logon. It can also
' change the request by filling an empty city from a configured default. The request message is
' created once per instance and holds all state between the setters and Process.
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    Public Class Authorization

        ''' <summary>
        ''' Every setter writes into this one request. Because it is never recreated, values persist
        ''' across repeated Process calls.
        ''' </summary>
        Private oRequestMessage As CALNENIX.Server.UniversalPaymentHandler.Messages.AuthorizationRequest = New CALNENIX.Server.UniversalPaymentHandler.Messages.AuthorizationRequest

        Private _CardType As String
        ''' <summary>
        ''' Nothing until AddToExtendData runs. Process assigns this reference to the request
        ''' unchanged, Nothing included.
        ''' </summary>
        Private _ExtendedData As IDictionary(Of String, String) = Nothing

        ''' <summary>
        ''' Returns "SUCCESS" only after the synchronous call completes. Otherwise it returns an
        ''' "Error:" configuration message, unprefixed validation lines, or "Error : " with an
        ''' exception message. oResponseMessage is set only on success.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As CALNENIX.Server.UniversalPaymentHandler.Messages.Response) As String

            Dim strEventCode As String = ""
            Dim strStatus As String = ""

            Try

                ' The handler lookup runs before validation, so the handler parameters are loaded
                ' even when validation then fails. A Nothing handler name throws on Length and
                ' ends in the Catch.
                If oRequestMessage.PaymentHandler.Length > 0 Then
                    'get payment handler 
                    oRequestMessage.htPaymentHandler = InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                Else
                    strEventCode = "Error: Receipt type used is not associated with any payment handler"
                    Return strEventCode
                End If

                ' strEventCode starts empty and collects every validation problem through ByRef,
                ' one per line.
                If Not (ValidateParameterValues(strEventCode)) Then
                    'validate parameters needed 
                    Return strEventCode
                End If

                If oRequestMessage.MerchantID.Length > 0 Then
                    'get the merchant logon setup for the payment handler 
                    oRequestMessage.htMerchant = InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, _
                                                                                     oRequestMessage.MerchantID)
                Else
                    strEventCode = "Error: Receipt type used is not associated with any merchant logon"
                    Return strEventCode
                End If

                ' When both lookups came back empty, only the handler message is reported because
                ' it is tested first.
                If oRequestMessage.htPaymentHandler.Count < 1 Then
                    strEventCode = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                    Return strEventCode
                ElseIf oRequestMessage.htMerchant.Count < 1 Then
                    strEventCode = "Error: Merchant logon/id associated with this receipt type  has not been configured for the payment handler " & oRequestMessage.PaymentHandler & " in APP014"
                    Return strEventCode
                End If

                oRequestMessage.ExtendedData = _ExtendedData

                ' Blocking call through the delivery strategy cast to
                ' ISynchronousMessageProcessor. A failed cast of the strategy or of the reply
                ' throws and becomes an "Error : " status.
                oResponseMessage = CType(CType(Global.App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(CType(oRequestMessage, CALNENIX.Messaging.IMessage)), CALNENIX.Server.UniversalPaymentHandler.Messages.Response)

                strStatus = "SUCCESS"
            Catch ex As Exception
                strStatus = "Error : " & ex.Message
            End Try

            Return strStatus
        End Function

        ''' <summary>
        ''' Appends a line per problem to oStatus and returns True only when oStatus equals "" at
        ''' the end. The VB = comparison treats Nothing as equal to "", so a Nothing input with no
        ''' problems also passes.
        ''' </summary>
        Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean

            With Me.oRequestMessage
                ' Last name is required for every handler here, whereas account verification skips
                ' it when an original reference is set. A Nothing value makes Trim throw, and the
                ' exception reaches the Catch in Process.
                If .CustomerLastName.Trim = "" Then oStatus = oStatus & "Card holder's last name is missing." & Environment.NewLine

                ' VERISIGN is compared with <> and VANTIV through Utilities.StringsEqual. Either
                ' one skips the first name, street, city and country checks.
                If (.PaymentHandler <> "VERISIGN" AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.PaymentHandler, "VANTIV", True)) Then

                    If .CustomerFirstName.Trim = "" Then oStatus = oStatus & "Card holder's first name is missing." & Environment.NewLine
                    If .CustomerStreetLine1.Trim = "" Then oStatus = oStatus & "Card holder's street address is missing." & Environment.NewLine
                    ' An empty city is not an error. It is replaced with the DEFAULT_CITY_IF_NULL
                    ' value read from the CYBERSOURCE parameters whatever handler is in use, so
                    ' validation alters the request that is later sent.
                    If .CustomerCity.Trim = "" Then .CustomerCity = InterfaceParameters.GetParamValue("CYBERSOURCE", "DEFAULT_CITY_IF_NULL")

                    ' State and postal code are required only for a trimmed country of exactly
                    ' USA. A country of "CAN" with no state passes.
                    If .CustomerCountry.Trim = "USA" Then
                        If .CustomerState.Trim = "" Then oStatus = oStatus & "Card holder's state is missing." & Environment.NewLine
                        If .CustomerPostalCode.Trim = "" Then oStatus = oStatus & "Card holder's postal code is missing." & Environment.NewLine
                    End If

                    If .CustomerCountry.Trim = "" Then oStatus = oStatus & "Card holder's country is missing." & Environment.NewLine
                End If

                ' PayPal and card fields are alternatives. With IsPaypalSelected the three PayPal
                ' fields are required and card number and expiry are not checked; otherwise the
                ' card fields are checked and the PayPal fields are not.
                If .IsPaypalSelected Then
                    'these are returned by Cybersource as part of the Paypal return
                    If .PaypalToken.Trim = "" Then oStatus = oStatus & "Paypal Token is missing." & Environment.NewLine
                    If .PaypalPayorId.Trim = "" Then oStatus = oStatus & "Paypal PayorId is missing." & Environment.NewLine
                    If .PaypalTransactionId.Trim = "" Then oStatus = oStatus & "Paypal TransactionId is missing." & Environment.NewLine
                Else
                    '(required for all platforms)
                    If .CreditCardNumber.Trim = "" Then oStatus = oStatus & "Credit card number is missing." & Environment.NewLine
                    If .CreditCardExpMonth.Trim = "" Then oStatus = oStatus & "Credit card expiration month is missing." & Environment.NewLine
                    If .CreditCardExpYear.Trim = "" Then oStatus = oStatus & "Credit card expiration year is missing." & Environment.NewLine
                End If
                If .TransactionCurrency.Trim = "" Then oStatus = oStatus & "Transaction currency code is missing." & Environment.NewLine
                ' Rejects zero and negative amounts. For example, 0.01 passes, while 0.00 and -5
                ' fail.
                If .TransactionAmount <= 0 Then oStatus = oStatus & "Transaction amount is missing or it has invalid amount." & Environment.NewLine
                If .CalnenixReferenceCode.Trim = "" Then oStatus = oStatus &
                    "Milerel reference code for the transaction is not set." & Environment.NewLine
                If .PaymentHandler.Trim = "" Then oStatus = oStatus & "Payment Handler is missing." & Environment.NewLine
                If .MerchantID.Trim = "" Then oStatus = oStatus & "Merchant Id is missing." & Environment.NewLine
                ' Merchant logon is required here but not in account verification. Because it is
                ' trimmed, a value of spaces counts as missing.
                If .MerchantLogon.Trim = "" Then oStatus = oStatus & "Merchant Logon is missing." & Environment.NewLine
            End With
            ' Any appended line, even a single one, makes the result False and stops Process
            ' before the merchant lookup.
            If oStatus = "" Then
                Return True
            Else
                Return False
            End If
        End Function

#Region "Properties"
        Public WriteOnly Property CustomerFirstName() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerFirstName = Value
            End Set
        End Property

        Public WriteOnly Property CustomerLastName() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerLastName = Value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine1() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerStreetLine1 = Value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine2() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerStreetLine2 = Value
            End Set
        End Property

        Public WriteOnly Property CustomerCity() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerCity = Value
            End Set
        End Property

        Public WriteOnly Property CustomerState() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerState = Value
            End Set
        End Property

        Public WriteOnly Property CustomerPostalCode() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerPostalCode = Value
            End Set
        End Property

        Public WriteOnly Property CustomerCountry() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerCountry = Value
            End Set
        End Property

        Public WriteOnly Property CustomerEMail() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerEMail = Value
            End Set
        End Property

        Public WriteOnly Property CustomerPhone() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerPhone = Value
            End Set
        End Property

        Public WriteOnly Property CustomerIPAddress() As String
            Set(ByVal Value As String)
                oRequestMessage.CustomerIPAddress = Value
            End Set
        End Property

        Public WriteOnly Property PaymentHandler() As String
            Set(ByVal Value As String)
                oRequestMessage.PaymentHandler = Value
            End Set
        End Property


        Public WriteOnly Property MerchantLogon() As String
            Set(ByVal Value As String)
                oRequestMessage.MerchantLogon = Value
            End Set
        End Property

        Public WriteOnly Property MerchantID() As String
            Set(ByVal Value As String)
                oRequestMessage.MerchantID = Value
            End Set
        End Property
        Public WriteOnly Property CreditCardNumber() As String
            Set(ByVal Value As String)
                oRequestMessage.CreditCardNumber = Value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpMonth() As String
            Set(ByVal Value As String)
                oRequestMessage.CreditCardExpMonth = Value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpYear() As String
            Set(ByVal Value As String)
                oRequestMessage.CreditCardExpYear = Value
            End Set
        End Property

        Public WriteOnly Property CreditCardCVV() As String
            Set(ByVal Value As String)
                oRequestMessage.CreditCardCVV = Value
            End Set
        End Property

        Public WriteOnly Property CardType() As String
            Set(ByVal Value As String)
                oRequestMessage.CardType = Value
            End Set
        End Property

        Public WriteOnly Property CreditCardTransactionCurrency() As String
            Set(ByVal Value As String)
                oRequestMessage.TransactionCurrency = Value
            End Set
        End Property

        Public WriteOnly Property CreditCardTransactionAmount() As Decimal
            Set(ByVal Value As Decimal)
                oRequestMessage.TransactionAmount = Value
            End Set
        End Property

        Public WriteOnly Property TokenizeSale() As Boolean
            Set(ByVal Value As Boolean)
                ' Passed through to the request without any validation.
                oRequestMessage.TokenizeSale = Value
            End Set
        End Property

        Public WriteOnly Property IsPaypalSelected() As Boolean
            Set(ByVal Value As Boolean)
                ' Switches validation between the PayPal checks and the card checks.
                oRequestMessage.IsPaypalSelected = Value
            End Set
        End Property

        Public WriteOnly Property PaypalToken() As String
            Set(ByVal Value As String)
                oRequestMessage.PaypalToken = Value
            End Set
        End Property

        Public WriteOnly Property PaypalPayorId() As String
            Set(ByVal Value As String)
                oRequestMessage.PaypalPayorId = Value
            End Set
        End Property

        Public WriteOnly Property PaypalTransactionId() As String
            Set(ByVal Value As String)
                oRequestMessage.PaypalTransactionId = Value
            End Set
        End Property

        Public WriteOnly Property CalnenixReferenceCode() As String
            Set(ByVal Value As String)
                oRequestMessage.CalnenixReferenceCode = Value
            End Set
        End Property

        Public WriteOnly Property CalnenixCustomerIDReference() As String
            Set(ByVal Value As String)
                oRequestMessage.CalnenixCustomerIDReference = Value
            End Set
        End Property

        Public WriteOnly Property CalnenixOrderNoReference() As String
            Set(ByVal Value As String)
                oRequestMessage.CalnenixOrderNoReference = Value
            End Set
        End Property

        Private ReadOnly Property CalnenixUser() As String
            Get
                Return Global.App.Context.UserId
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Skips an empty or Nothing name and creates the dictionary lazily. Setting the same name
        ''' twice keeps the last value, so ("A","1") then ("A","2") leaves "2".
        ''' </summary>
        Public Sub AddToExtendData(ByVal ParamName As String, ByVal ParamValue As String)
            If String.IsNullOrEmpty(ParamName) Then Return

            If _ExtendedData Is Nothing Then _ExtendedData = New Dictionary(Of String, String)

            If _ExtendedData.ContainsKey(ParamName) Then
                _ExtendedData(ParamName) = ParamValue
            Else
                _ExtendedData.Add(ParamName, ParamValue)
            End If
        End Sub

    End Class

End Namespace
