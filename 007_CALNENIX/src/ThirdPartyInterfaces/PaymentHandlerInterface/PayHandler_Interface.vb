Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Client.Implementation.DTOs
Imports CALNENIX.Client.Implementation.DTOs.UI
Imports CALNENIX.Client.Implementation.Shared
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.ThirdPartyInterfaces.PaymentHandlerInterface
Imports CALNENIX.Server.UniversalPaymentHandler.Messages
Imports Milerel.DataServices.Common

Imports CALNENIX.Server.UniversalPaymentHandler.CommonPayHandler

Imports CALNENIX.Server.UniversalPaymentHandler.StandardPayHandler
Imports CALNENIX.Server.UniversalPaymentHandler.CustomPayHandler


Namespace ThirdPartyInterfaces.PaymentHandlerInterface


#Region "Payment Handler"

#Region " Payment Settlement "

    Public Class Settlement
       
#Region " Variables "

        ''' <summary>
        ''' Held per instance, so each Settlement instance reads and writes its own request. A value
        ''' set through an instance stays on its message for later Process calls on that instance
        ''' until it is set again.
        ''' </summary>
        Private oRequestMessage As New SettlementRequest


        ''' <summary>
        ''' Held per instance, like the request, and copied onto the request only inside
        ''' Process. It stays Nothing until AddToExtendData is first called.
        ''' </summary>
        Private _ExtendedData As IDictionary(Of String, String) = Nothing
        ' Dictionary object of supplemental parameters to pass payment handler

#End Region

#Region " 'Methods "

        ''' <summary>
        ''' Loads handler and merchant settings into the request and sends it synchronously.
        ''' "SUCCESS" only means the server call returned without an exception; whether the
        ''' settlement was accepted must be read from oResponseMessage. On every other path
        ''' oResponseMessage is left as the caller passed it, so check the returned text first.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As Response) As String
            Dim oStatus = ""
            Try

                ' Validate parameters
                If Not ValidateParameterValues(oStatus) Then
                    ' Validation text has no "Error" prefix and may hold several messages, one for
                    ' each failed check.
                    Return oStatus
                End If

                ' Get the paymenthandler parameters and values setup in the par data table
                If oRequestMessage.PaymentHandler.Length > 0 Then
                    ' Handler settings are loaded first because the merchant lookup below is keyed
                    ' by both the handler and the merchant ID.
                    oRequestMessage.htPaymentHandler = InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                Else
                    oStatus = "Error: Receipt type used is not associated with any payment handler"
                    Return oStatus
                End If

                ' get the merchant details
                If oRequestMessage.MerchantID.Length > 0 Then 'if there is a match
                    oRequestMessage.htMerchant = InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                Else
                    oStatus = "Error: Receipt type used is not associated with any merchant logon"
                    Return oStatus
                End If

                ' To make sure that the response below has enough parameters if we are dealing with an interface that 
                ' does not use the common table APP014 FYI
                If oRequestMessage.htPaymentHandler.Count < 1 Then ' no parameters
                    oStatus = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                    Return oStatus
                End If

                ' To make sure that the response below has enough parameters if we are dealing with an interface that 
                ' does not use the common table APP014 FYI
                If oRequestMessage.htMerchant.Count < 1 Then ' no parameters
                    oStatus = "Error: Merchant logon/id associated with this receipt type has not been configured for the payment handler " + oRequestMessage.PaymentHandler + " in APP014"
                    Return oStatus
                End If

                ' Assigned on every call, so an instance that never added extended data sends
                ' Nothing here.
                oRequestMessage.ExtendedData = _ExtendedData

                ' Send to the server to proccess credit card
                oResponseMessage = CType(CType(App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(oRequestMessage), Response)

                ' Reached only after ProcessSync has returned a reply, so this says nothing about
                ' approval.
                Return "SUCCESS"

            Catch ex As Exception
                ' Any exception becomes status text that starts with "Error : ", with a space
                ' before the colon. This includes an InvalidCastException when the current
                ' delivery strategy is not an ISynchronousMessageProcessor. The configuration
                ' messages above start with "Error:" instead, so a caller that matches on the
                ' prefix must allow for both.
                Return "Error : " & ex.Message
            End Try

        End Function

        ''' <summary>
        ''' Adds every failed check to oStatus instead of stopping at the first one, so the user
        ''' sees all missing fields at once. For example, an amount of 0 and a blank merchant ID
        ''' give two messages and return False. Returns True only when nothing was added. Handler
        ''' and merchant are trimmed here, so whitespace-only values fail.
        ''' </summary>
        Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean
            'Transaction Amount
            If oRequestMessage.TransactionAmount <= 0 Then
                ' An unset Decimal is 0, so an amount that was never assigned fails here, just as
                ' a negative one does.
                oStatus &= "Transaction amount is missing or it has invalid amount." & System.Environment.NewLine
            End If

            ' Authorization reference Number from a previously authorized transaction
            If oRequestMessage.AuthReference.Trim = "" Then
                oStatus &= "Authorization reference number from the pre-authorization is not set in this settlement transaction."
            End If

            'Payment handler
            If oRequestMessage.PaymentHandler.Trim = "" Then
                oStatus &= "Payment Handler is missing." & System.Environment.NewLine
            End If

            'MerchantID
            If oRequestMessage.MerchantID.Trim = "" Then
                oStatus &= "Merchant Id is missing." & System.Environment.NewLine
            End If
           
            ' Process passes oStatus in empty, so any added text means at least one check failed.
            If oStatus = "" Then
                Return True
            End If
            Return False
        End Function

#End Region

#Region " Properties "
        '-----------------------------------------------------------------------
        ' Customer's contact information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CustomerFirstName As String
            Set(ByVal value As String)
                ' Write-only pass-throughs: each setter stores straight into this instance's request.
                ' Nothing can be read back, and a field keeps its value until it is set again.
                oRequestMessage.CustomerFirstName = value
            End Set
        End Property

        Public WriteOnly Property CustomerLastName As String
            Set(ByVal value As String)
                oRequestMessage.CustomerLastName = value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine1 As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine1 = value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine2 As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine2 = value
            End Set
        End Property

        Public WriteOnly Property CustomerCity As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCity = value
            End Set
        End Property

        Public WriteOnly Property CustomerState As String
            Set(ByVal value As String)
                oRequestMessage.CustomerState = value
            End Set
        End Property

        Public WriteOnly Property CustomerPostalCode As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPostalCode = value
            End Set
        End Property

        Public WriteOnly Property CustomerCountry As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCountry = value
            End Set
        End Property

        Public WriteOnly Property CustomerEMail As String
            Set(ByVal value As String)
                oRequestMessage.CustomerEMail = value
            End Set
        End Property

        Public WriteOnly Property CustomerPhone As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPhone = value
            End Set
        End Property

        Public WriteOnly Property CustomerIPAddress As String
            Set(ByVal value As String)
                oRequestMessage.CustomerIPAddress = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Payment handler and merchant information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property PaymentHandler As String
            Set(ByVal value As String)
                ' Required. It also chooses which handler settings are loaded and forms half of
                ' the merchant lookup key.
                oRequestMessage.PaymentHandler = value
            End Set
        End Property

        Public WriteOnly Property MerchantLogon As String
            Set(ByVal value As String)
                oRequestMessage.MerchantLogon = value
            End Set
        End Property

        Public WriteOnly Property MerchantID As String
            Set(ByVal value As String)
                ' Required. Together with PaymentHandler it selects the merchant settings. If no
                ' settings match, Process returns an error before sending.
                oRequestMessage.MerchantID = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Credit Card information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CreditCardNumber As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardNumber = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpMonth As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpMonth = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpYear As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpYear = value
            End Set
        End Property

        Public WriteOnly Property CreditCardCVV As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardCVV = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Transaction amount and currency.
        ' There can be additional credit cards that use the same single request message
        '-----------------------------------------------------------------------
        Public WriteOnly Property CreditCardTransactionCurrency As String
            Set(ByVal value As String)
                oRequestMessage.TransactionCurrency = value
            End Set
        End Property

        Public WriteOnly Property CreditCardTransactionAmount As Decimal
            Set(ByVal value As Decimal)
                ' Must be greater than 0 for Process to send anything.
                oRequestMessage.TransactionAmount = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Merchant reference and supplemental information fields.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CalnenixReferenceCode As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixReferenceCode = value
            End Set
        End Property

        Public WriteOnly Property CalnenixCustomerIDReference As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixCustomerIDReference = value
            End Set
        End Property

        Public WriteOnly Property CalnenixOrderNoReference As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixOrderNoReference = value
            End Set
        End Property

        Private ReadOnly Property CalnenixUser As String
            Get
                Return App.Context.UserId
            End Get
        End Property


        Public WriteOnly Property AuthReference As String
            Set(ByVal value As String)
                ' Required. A blank or whitespace-only value fails settlement validation.
                oRequestMessage.AuthReference = value
            End Set
        End Property

        Public WriteOnly Property OriginalRequestToken As String
            Set(ByVal value As String)
                oRequestMessage.OriginalRequestToken = value
            End Set
        End Property

        ''' <summary>
        ''' Adds or replaces one supplemental parameter. A null or empty name is ignored. A repeated
        ''' name overwrites the earlier value, so the last call wins. The value itself may be
        ''' Nothing.
        ''' </summary>
        Public Sub AddToExtendData(ByVal ParamName As String, ByVal ParamValue As String)
            If Not String.IsNullOrEmpty(ParamName) Then
                If _ExtendedData Is Nothing Then
                    ' Created on first use, so a request without extended data carries Nothing
                    ' rather than an empty dictionary.
                    _ExtendedData = New Dictionary(Of String, String)

                End If
                If _ExtendedData.ContainsKey(ParamName) Then
                    _ExtendedData(ParamName) = ParamValue

                Else
                    _ExtendedData.Add(ParamName, ParamValue)
                End If
            End If
        End Sub
#End Region

    End Class

#End Region

#Region " Refund "

    Public Class Refund

#Region " Variables "

        ''' <summary>
        ''' Held per instance like the Settlement request, so each Refund instance fills and sends
        ''' its own CreditRequest. Fields that are not set again keep their earlier values.
        ''' </summary>
        Private oRequestMessage As New CreditRequest

        Private _ExtendedData As IDictionary(Of String, String) = Nothing
        ' Dictionary object of supplemental parameters to pass payment handler

#End Region

#Region " 'Methods "


        ''' <summary>
        ''' Same sequence as Settlement.Process: validate, load handler settings, load merchant
        ''' settings, require both to be non-empty, then send synchronously. "SUCCESS" means only
        ''' that a reply came back, and oResponseMessage is untouched on every error path.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As Response) As String
            Dim oStatus = ""
            Try
                ' Validate parameters
                If Not ValidateParameterValues(oStatus) Then
                    ' May hold several validation messages at once, without an "Error" prefix.
                    Return oStatus
                End If

                ' Get the paymenthandler parameters and values setup in the par data table
                If oRequestMessage.PaymentHandler.Length > 0 Then
                    oRequestMessage.htPaymentHandler = InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                Else
                    oStatus = "Error: Receipt type used is not associated with any payment handler"
                    Return oStatus
                End If

                ' get the merchant details
                If oRequestMessage.MerchantID.Length > 0 Then 'if there is a match
                    oRequestMessage.htMerchant = InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                Else
                    oStatus = "Error: Receipt type used is not associated with any merchant logon"
                    Return oStatus
                End If

                ' To make sure that the response below has enough parameters if we are dealing with an interface that 
                ' does not use the common table APP014 FYI
                If oRequestMessage.htPaymentHandler.Count < 1 Then ' no parameters
                    oStatus = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                    Return oStatus
                End If

                ' To make sure that the response below has enough parameters if we are dealing with an interface that 
                ' does not use the common table APP014 FYI
                If oRequestMessage.htMerchant.Count < 1 Then 'no parameters
                    oStatus = "Error: Merchant logon/id associated with this receipt type has not been configured for the payment handler " + oRequestMessage.PaymentHandler + " in APP014"
                    Return oStatus
                End If
                ' Assigned on every call, so this instance's extended data, or Nothing, is sent
                ' with the request.
                oRequestMessage.ExtendedData = _ExtendedData

                ' Send to the server to proccess credit card
                oResponseMessage = CType(CType(App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(oRequestMessage), Response)


                Return "SUCCESS"

            Catch ex As Exception
                ' Exceptions, including a failed cast of the delivery strategy, return "Error : "
                ' plus the message.
                Return "Error : " & ex.Message
            End Try

        End Function

        ''' <summary>
        ''' Uses the same accumulation rules as the Settlement check, but tests with IsNullOrEmpty
        ''' rather than Trim, so a whitespace-only handler or merchant ID passes here. A refund
        ''' needs either a capture reference or a card number.
        ''' </summary>
        Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean
            'Transaction Amount
            If oRequestMessage.TransactionAmount <= 0 Then
                ' A zero amount, including an amount that was never set, fails here.
                oStatus &= "Transaction amount is missing or it has invalid amount." & System.Environment.NewLine
            End If

            ' Settlement / Capture reference number from a previously settled transaction. If this value is not available then pass original receipt number
            If (String.IsNullOrEmpty(oRequestMessage.CaptureReference)) AndAlso (String.IsNullOrEmpty(oRequestMessage.CreditCardNumber)) Then

                ' Added only when both CaptureReference and CreditCardNumber are null or empty.
                ' Either one alone satisfies the check. For example, an empty capture reference
                ' with a card number set passes.
                oStatus &= "Settlement / Capture reference number from the settled transaction is not set in this refund transaction."

            End If

            'Payment handler
            If String.IsNullOrEmpty(oRequestMessage.PaymentHandler) Then
                oStatus &= "Payment Handler is missing." & System.Environment.NewLine
            End If

            'MerchantID
            If String.IsNullOrEmpty(oRequestMessage.MerchantID) Then
                oStatus &= "Merchant Id is missing." & System.Environment.NewLine
            End If

            If oStatus = "" Then
                Return True
            End If
            Return False
        End Function

#End Region

#Region " Properties "
        '-----------------------------------------------------------------------
        ' Customer's contact information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CustomerFirstName As String
            Set(ByVal value As String)
                ' Write-only pass-throughs into this instance's CreditRequest. Values persist until
                ' they are overwritten.
                oRequestMessage.CustomerFirstName = value
            End Set
        End Property

        Public WriteOnly Property CustomerLastName As String
            Set(ByVal value As String)
                oRequestMessage.CustomerLastName = value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine1 As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine1 = value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine2 As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine2 = value
            End Set
        End Property

        Public WriteOnly Property CustomerCity As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCity = value
            End Set
        End Property

        Public WriteOnly Property CustomerState As String
            Set(ByVal value As String)
                oRequestMessage.CustomerState = value
            End Set
        End Property

        Public WriteOnly Property CustomerPostalCode As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPostalCode = value
            End Set
        End Property

        Public WriteOnly Property CustomerCountry As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCountry = value
            End Set
        End Property

        Public WriteOnly Property CustomerEMail As String
            Set(ByVal value As String)
                oRequestMessage.CustomerEMail = value
            End Set
        End Property

        Public WriteOnly Property CustomerPhone As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPhone = value
            End Set
        End Property

        Public WriteOnly Property CustomerIPAddress As String
            Set(ByVal value As String)
                oRequestMessage.CustomerIPAddress = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Payment handler and merchant information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property PaymentHandler As String
            Set(ByVal value As String)
                ' Required. It chooses the handler settings and forms half of the merchant lookup
                ' key.
                oRequestMessage.PaymentHandler = value
            End Set
        End Property

        Public WriteOnly Property MerchantLogon As String
            Set(ByVal value As String)
                oRequestMessage.MerchantLogon = value
            End Set
        End Property

        Public WriteOnly Property MerchantID As String
            Set(ByVal value As String)
                ' Required. If no merchant settings exist for this ID under the handler, Process
                ' stops with an error.
                oRequestMessage.MerchantID = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Credit Card information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CreditCardNumber As String
            Set(ByVal value As String)
                ' When no capture reference is given, a card number set here satisfies the
                ' refund's reference check.
                oRequestMessage.CreditCardNumber = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpMonth As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpMonth = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpYear As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpYear = value
            End Set
        End Property

        Public WriteOnly Property CreditCardCVV As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardCVV = value
            End Set
        End Property

        Public WriteOnly Property CardType As String
            Set(ByVal value As String)
                oRequestMessage.CardType = value
            End Set
        End Property


        '-----------------------------------------------------------------------
        ' Transaction amount and currency.
        ' There can be additional credit cards that use the same single request message
        '-----------------------------------------------------------------------
        Public WriteOnly Property CreditCardTransactionCurrency As String
            Set(ByVal value As String)
                oRequestMessage.TransactionCurrency = value
            End Set
        End Property

        Public WriteOnly Property CreditCardTransactionAmount As Decimal
            Set(ByVal value As Decimal)
                ' Must be greater than 0 for Process to send anything.
                oRequestMessage.TransactionAmount = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Merchant reference and supplemental information fields.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CalnenixReferenceCode As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixReferenceCode = value
            End Set
        End Property

        Public WriteOnly Property CalnenixCustomerIDReference As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixCustomerIDReference = value
            End Set
        End Property

        Public WriteOnly Property CalnenixOrderNoReference As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixOrderNoReference = value
            End Set
        End Property

        Private ReadOnly Property CalnenixUser As String
            Get
                Return App.Context.UserId
            End Get
        End Property

        '-----------------------------------------------------------------------
        ' Transaction and authorization/settlement references, if any.
        '-----------------------------------------------------------------------

        Public WriteOnly Property CaptureReference As String
            Set(ByVal value As String)
                ' May be left empty only if CreditCardNumber is set; otherwise validation fails.
                oRequestMessage.CaptureReference = value
            End Set
        End Property

        Public WriteOnly Property OriginalRequestToken As String
            Set(ByVal value As String)
                oRequestMessage.OriginalRequestToken = value
            End Set
        End Property


        ''' <summary>
        ''' Same rules as Settlement: an empty name is ignored, and the last value given for a name
        ''' wins.
        ''' </summary>
        Public Sub AddToExtendData(ByVal ParamName As String, ByVal ParamValue As String)
            If Not String.IsNullOrEmpty(ParamName) Then
                If _ExtendedData Is Nothing Then
                    ' Created on first use, so a refund without extended data carries Nothing.
                    _ExtendedData = New Dictionary(Of String, String)

                End If
                If _ExtendedData.ContainsKey(ParamName) Then
                    _ExtendedData(ParamName) = ParamValue

                Else
                    _ExtendedData.Add(ParamName, ParamValue)
                End If
            End If
        End Sub

#End Region

    End Class

#End Region

#Region " Reference Transaction "

    Public Class ReferenceTransaction

#Region " Variables "

        ''' <summary>
        ''' Held per ReferenceTransaction instance, so fields carry over between calls on that
        ''' instance until they are overwritten.
        ''' </summary>
        Private oRequestMessage As New ReferenceTransactionRequest


        Private _ExtendedData As IDictionary(Of String, String) = Nothing
        ' Dictionary object of supplemental parameters to pass payment handler

#End Region

#Region " 'Methods "


        ''' <summary>
        ''' Same sequence as the other Process methods. The request is sent only when validation
        ''' passes and both the handler and merchant settings contain at least one entry. Read the
        ''' outcome from oResponseMessage only when "SUCCESS" is returned.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As Response) As String
            Dim oStatus = ""
            Try
                ' Validate parameters
                If Not ValidateParameterValues(oStatus) Then
                    ' May hold several validation messages at once, without an "Error" prefix.
                    Return oStatus
                End If

                ' Get the paymenthandler parameters and values setup in the par data table
                If oRequestMessage.PaymentHandler.Length > 0 Then
                    oRequestMessage.htPaymentHandler = InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                Else
                    oStatus = "Error: Invalid payment handler"
                    Return oStatus
                End If

                ' get the merchant details
                If oRequestMessage.MerchantID.Length > 0 Then 'if there is a match
                    oRequestMessage.htMerchant = InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                Else
                    oStatus = "Error: Receipt type used is not associated with any merchant logon"
                    Return oStatus
                End If

                ' To make sure that the response below has enough parameters if we are dealing with an interface that 
                ' does not use the common table APP014 FYI
                If oRequestMessage.htPaymentHandler.Count < 1 Then ' no parameters
                    oStatus = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                    Return oStatus
                End If

                ' To make sure that the response below has enough parameters if we are dealing with an interface that 
                ' does not use the common table APP014 FYI
                If oRequestMessage.htMerchant.Count < 1 Then 'no parameters
                    oStatus = "Error: Merchant logon/id associated with this receipt type has not been configured for the payment handler " + oRequestMessage.PaymentHandler + " in APP014"
                    Return oStatus
                End If
                ' Assigned on every call, so this instance's extended data, or Nothing, is sent
                ' with the request.
                oRequestMessage.ExtendedData = _ExtendedData

                ' Send to the server to proccess credit card
                oResponseMessage = CType(CType(App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(oRequestMessage), Response)


                Return "SUCCESS"

            Catch ex As Exception
                ' Exceptions, including a failed cast of the delivery strategy, return "Error : "
                ' plus the message.
                Return "Error : " & ex.Message
            End Try

        End Function

        ''' <summary>
        ''' Requires a ProfileID in addition to amount, handler and merchant. Card fields are not
        ''' checked, so a charge can be built from the stored profile alone. All failures are
        ''' collected before returning.
        ''' </summary>
        Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean
            'Transaction Amount
            If oRequestMessage.TransactionAmount <= 0 Then
                ' A zero amount, including an amount that was never set, fails here.
                oStatus &= "Transaction amount is missing or it has invalid amount." & System.Environment.NewLine
            End If

            'Payment handler
            If String.IsNullOrEmpty(oRequestMessage.PaymentHandler) Then
                oStatus &= "Payment Handler is missing." & System.Environment.NewLine
            End If

            'MerchantID
            If String.IsNullOrEmpty(oRequestMessage.MerchantID) Then
                oStatus &= "Merchant Id is missing." & System.Environment.NewLine
            End If

            'Profile or Payment Network Reference is required for reference transaction
            If String.IsNullOrEmpty(oRequestMessage.ProfileID) Then
                oStatus &= "Profile or Payment Network Reference is missing." & System.Environment.NewLine
            End If

            If String.IsNullOrEmpty(oStatus) Then
                Return True
            End If
            Return False
        End Function

#End Region

#Region " Properties "
        '-----------------------------------------------------------------------
        ' Customer's contact information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CustomerFirstName As String
            Set(ByVal value As String)
                ' Write-only pass-throughs into this instance's request. Values persist until they are
                ' overwritten.
                oRequestMessage.CustomerFirstName = value
            End Set
        End Property

        Public WriteOnly Property CustomerLastName As String
            Set(ByVal value As String)
                oRequestMessage.CustomerLastName = value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine1 As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine1 = value
            End Set
        End Property

        Public WriteOnly Property CustomerStreetAddressLine2 As String
            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine2 = value
            End Set
        End Property

        Public WriteOnly Property CustomerCity As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCity = value
            End Set
        End Property

        Public WriteOnly Property CustomerState As String
            Set(ByVal value As String)
                oRequestMessage.CustomerState = value
            End Set
        End Property

        Public WriteOnly Property CustomerPostalCode As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPostalCode = value
            End Set
        End Property

        Public WriteOnly Property CustomerCountry As String
            Set(ByVal value As String)
                oRequestMessage.CustomerCountry = value
            End Set
        End Property

        Public WriteOnly Property CustomerEMail As String
            Set(ByVal value As String)
                oRequestMessage.CustomerEMail = value
            End Set
        End Property

        Public WriteOnly Property CustomerPhone As String
            Set(ByVal value As String)
                oRequestMessage.CustomerPhone = value
            End Set
        End Property

        Public WriteOnly Property CustomerIPAddress As String
            Set(ByVal value As String)
                oRequestMessage.CustomerIPAddress = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Payment handler and merchant information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property PaymentHandler As String
            Set(ByVal value As String)
                ' Required. It chooses the handler settings and forms half of the merchant lookup
                ' key.
                oRequestMessage.PaymentHandler = value
            End Set
        End Property

        Public WriteOnly Property MerchantLogon As String
            Set(ByVal value As String)
                oRequestMessage.MerchantLogon = value
            End Set
        End Property

        Public WriteOnly Property MerchantID As String
            Set(ByVal value As String)
                ' Required. If no merchant settings exist for this ID under the handler, Process
                ' stops with an error.
                oRequestMessage.MerchantID = value
            End Set
        End Property


        '-----------------------------------------------------------------------
        ' Credit Card information.
        '-----------------------------------------------------------------------
        Public WriteOnly Property CreditCardNumber As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardNumber = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpMonth As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpMonth = value
            End Set
        End Property

        Public WriteOnly Property CreditCardExpYear As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardExpYear = value
            End Set
        End Property

        Public WriteOnly Property CreditCardCVV As String
            Set(ByVal value As String)
                oRequestMessage.CreditCardCVV = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Transaction amount and currency.
        ' There can be additional credit cards that use the same single request message
        '-----------------------------------------------------------------------
        Public WriteOnly Property CreditCardTransactionCurrency As String
            Set(ByVal value As String)
                oRequestMessage.TransactionCurrency = value
            End Set
        End Property

        Public WriteOnly Property CreditCardTransactionAmount As Decimal
            Set(ByVal value As Decimal)
                ' Must be greater than 0 for Process to send anything.
                oRequestMessage.TransactionAmount = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Merchant reference and supplemental information fields.
        '-----------------------------------------------------------------------
        Public WriteOnly Property TokenizeSale As Boolean
            Set(ByVal value As Boolean)
                oRequestMessage.TokenizeSale = value
            End Set
        End Property

        Public WriteOnly Property CalnenixReferenceCode As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixReferenceCode = value
            End Set
        End Property

        Public WriteOnly Property CalnenixCustomerIDReference As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixCustomerIDReference = value
            End Set
        End Property

        Public WriteOnly Property CalnenixOrderNoReference As String
            Set(ByVal value As String)
                oRequestMessage.CalnenixOrderNoReference = value
            End Set
        End Property

        Private ReadOnly Property CalnenixUser As String
            Get
                Return App.Context.UserId
            End Get
        End Property

        '-----------------------------------------------------------------------
        ' Profile reference generated from a previously payment network etc, if Any.
        '-----------------------------------------------------------------------
        Public WriteOnly Property ProfileID As String
            Set(ByVal value As String)
                ' Required. A null or empty value fails validation, and nothing is sent.
                oRequestMessage.ProfileID = value
            End Set
        End Property

        '-----------------------------------------------------------------------
        ' Reference transaction type, if Any.
        '-----------------------------------------------------------------------
        Public WriteOnly Property ReferenceTransactionType As String
            Set(ByVal value As String)
                oRequestMessage.ReferenceTransactionType = value
            End Set
        End Property

        ''' <summary>
        ''' Same rules as the other classes: an empty name is ignored, and the last value given for
        ''' a name wins.
        ''' </summary>
        Public Sub AddToExtendData(ByVal ParamName As String, ByVal ParamValue As String)
            If Not String.IsNullOrEmpty(ParamName) Then
                If _ExtendedData Is Nothing Then
                    ' Created on first use, so a request without extended data carries Nothing.
                    _ExtendedData = New Dictionary(Of String, String)

                End If
                If _ExtendedData.ContainsKey(ParamName) Then
                    _ExtendedData(ParamName) = ParamValue

                Else
                    _ExtendedData.Add(ParamName, ParamValue)
                End If
            End If
        End Sub

#End Region

    End Class

#End Region

#End Region

End Namespace
