' Builds an account verification request from card holder, card and merchant values written
' through the write-only properties, then sends it synchronously through the application's current
' delivery strategy. Process runs its checks in a fixed order: it looks up the payment handler
' parameters, validates the fields, looks up the merchant setup for that handler, and requires
' both lookups to have returned entries. Only after all of these does it attach any extended data
' and dispatch the request. All state lives in one request message created with the instance, so
' the properties and AddToExtendData must be set before Process. A second Process call resends
' whatever values are still there. Failures come back as a status string rather than as an
' exception.
Imports CALNENIX.Common
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    Public Class AccountVerification

        ''' <summary>
        ''' The single request message that every setter writes into and that Process sends. It is
        ''' created once per instance and never replaced, so values persist across Process calls.
        ''' </summary>
        Private oRequestMessage As AccountVerificationRequest = New AccountVerificationRequest
        ''' <summary>
        ''' Stays Nothing until AddToExtendData is first called. Process copies this reference onto
        ''' the request as it is, so when no extra parameters were added the request's ExtendedData
        ''' is Nothing.
        ''' </summary>
        Private _ExtendedData As IDictionary(Of String, String) = Nothing


        ''' <summary>
        ''' Returns "SUCCESS" when the synchronous call completes and fills oResponseMessage.
        ''' Otherwise it returns one of three kinds of text: an "Error:" configuration message,
        ''' newline-separated validation messages with no prefix, or "Error : " followed by the
        ''' message of a caught exception. oResponseMessage is assigned only on the success path, so
        ''' callers must check the returned string before reading it.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As CALNENIX.Server.UniversalPaymentHandler.Messages.Response) As String

            Dim strEventCode As String = ""
            Dim strStatus As String = ""

            Try

                ' The handler parameters are looked up before validation runs. A PaymentHandler
                ' left as Nothing makes Length throw, and the Catch below turns that into an
                ' "Error : " status.
                If oRequestMessage.PaymentHandler.Length > 0 Then
                    'get payment handler 
                    oRequestMessage.htPaymentHandler = InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                Else
                    strEventCode = "Error: Receipt type used is not associated with any payment handler"
                    Return strEventCode
                End If

                ' strEventCode is still empty at this point and is passed ByRef. On failure it
                ' therefore holds every accumulated validation message, not just the first.
                If Not (ValidateParameterValues(strEventCode)) Then
                    'validate parameters needed 
                    Return strEventCode
                End If

                ' The merchant setup is keyed by both the handler and the merchant ID, so this
                ' lookup needs the handler name already known.
                If oRequestMessage.MerchantID.Length > 0 Then
                    'get the merchant logon setup for the payment handler 
                    oRequestMessage.htMerchant = InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                Else
                    strEventCode = "Error: Receipt type used is not associated with any merchant logon"
                    Return strEventCode
                End If

                ' The handler lookup is checked first, so when both lookups came back empty only
                ' the handler message is returned.
                If oRequestMessage.htPaymentHandler.Count < 1 Then
                    strEventCode = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                    Return strEventCode
                ElseIf oRequestMessage.htMerchant.Count < 1 Then
                    strEventCode = "Error: Merchant logon/id associated with this receipt type  has not been configured for the payment handler " & oRequestMessage.PaymentHandler & " in APP014"
                    Return strEventCode
                End If

                oRequestMessage.ExtendedData = _ExtendedData

                ' Casts the current delivery strategy to ISynchronousMessageProcessor and blocks
                ' on ProcessSync. If the strategy does not implement that interface, or the reply
                ' is not a Response, the cast throws and the Catch reports it.
                oResponseMessage = CType(CType(Global.App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(CType(oRequestMessage, CALNENIX.Messaging.IMessage)), CALNENIX.Server.UniversalPaymentHandler.Messages.Response)

                strStatus = "SUCCESS"
            Catch ex As Exception
                ' Only the exception's message text is kept in the status. The stack trace is not
                ' passed back.
                strStatus = "Error : " & ex.Message
            End Try

            Return strStatus
        End Function

        ''' <summary>
        ''' Appends one line per missing field to oStatus and returns True only when oStatus is
        ''' still empty afterwards. It therefore relies on Process passing in an empty string.
        ''' </summary>
        Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean

            With Me.oRequestMessage
                ' When an original transaction reference is present, all card holder and card
                ' checks are skipped and only the handler and merchant ID are required. The card
                ' fields here use IsNullOrEmpty, so a value of only spaces passes. The name and
                ' address fields are trimmed, and Trim throws on Nothing.
                If String.IsNullOrEmpty(.OriginalTransactionReference) Then
                    If .CustomerLastName.Trim = "" Then oStatus = oStatus & "Card holder's last name is missing." & Environment.NewLine

                    ' Handlers VERISIGN and VANTIV need only the last name from the card holder
                    ' block. VERISIGN is matched with the plain <> operator, while VANTIV goes
                    ' through Utilities.StringsEqual.
                    If .PaymentHandler <> "VERISIGN" AndAlso Not CALNENIX.Common.Utilities.StringsEqual(.PaymentHandler, "VANTIV", True) Then
                        If .CustomerFirstName.Trim = "" Then oStatus = oStatus & "Card holder's first name is missing." & Environment.NewLine
                        If .CustomerStreetLine1.Trim = "" Then oStatus = oStatus & "Card holder's street address is missing." & Environment.NewLine
                        If .CustomerCity.Trim = "" Then oStatus = oStatus & "Card holder's city is missing." & Environment.NewLine
                        ' State and postal code are required only when the trimmed country is
                        ' exactly USA. For example, country "CAN" with an empty state passes.
                        If .CustomerCountry.Trim = "USA" Then
                            If .CustomerState.Trim = "" Then oStatus = oStatus & "Card holder's state is missing." & Environment.NewLine
                            If .CustomerPostalCode.Trim = "" Then oStatus = oStatus & "Card holder's postal code is missing." & Environment.NewLine
                        End If
                        If .CustomerCountry.Trim = "" Then oStatus = oStatus & "Card holder's country is missing." & Environment.NewLine
                    End If

                    If String.IsNullOrEmpty(.CreditCardNumber) Then oStatus = oStatus & "Credit card number is missing." & Environment.NewLine
                    If String.IsNullOrEmpty(.CreditCardExpMonth) Then oStatus = oStatus & "Credit card expiration month is missing." & Environment.NewLine
                    If String.IsNullOrEmpty(.CreditCardExpYear) Then oStatus = oStatus & "Credit card expiration year is missing." & Environment.NewLine
                    If String.IsNullOrEmpty(.TransactionCurrency) Then oStatus = oStatus & "Transaction currency code is missing." & Environment.NewLine
                End If

                If String.IsNullOrEmpty(.PaymentHandler) Then oStatus = oStatus & "Payment Handler is missing." & Environment.NewLine
                If String.IsNullOrEmpty(.MerchantID) Then oStatus = oStatus & "Merchant Id is missing." & Environment.NewLine
            End With

            ' Example: a missing first name and a missing city add two lines, so the result is
            ' False and oStatus carries both messages.
            Return String.IsNullOrEmpty(oStatus)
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
                ' Drives both parameter lookups in Process and the VERISIGN/VANTIV branch in
                ' validation.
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
                ' Validation rejects an empty value. Process also pairs it with PaymentHandler as
                ' the key for the merchant setup lookup.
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

        'For recurring contracts
        Public WriteOnly Property OriginalRequestToken() As String
            Set(ByVal value As String)
                oRequestMessage.OriginalRequestToken = value
            End Set
        End Property

        ''For Authorize.NET Other Payment Handlers used for verification of transaction .
        Public WriteOnly Property OriginalTransactionReference() As String
            Set(ByVal Value As String)
                ' A non-empty value makes ValidateParameterValues skip every card holder and card
                ' check.
                oRequestMessage.OriginalTransactionReference = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Ignores an empty or Nothing name and creates the dictionary on first use. A duplicate
        ''' name overwrites the earlier value, so adding ("A","1") then ("A","2") leaves "2".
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
