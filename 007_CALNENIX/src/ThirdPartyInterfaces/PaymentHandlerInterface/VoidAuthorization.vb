' Collects the fields of a request to void an earlier card authorization, then sends it
' synchronously through the application's current delivery strategy. All setters write straight
' into one request message held by the instance. Extended data is gathered separately by
' AddToExtendData and attached just before sending. Process validates required fields, loads
' handler and merchant parameters, and reports the outcome as text: "SUCCESS", or a message
' describing the failure. The handler's reply comes back through the ByRef argument, so every
' property must be set before Process is called.
Option Strict On 
Option Explicit On 

Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    Public Class VoidAuthorization
        ''' <summary>
        ''' Stays Nothing until AddToExtendData receives a non-empty name, so with no extra values
        ''' the request's ExtendedData is Nothing.
        ''' </summary>
        Private _ExtendedData As IDictionary(Of String, String) = Nothing    ' TT#106252 - Missing Extended Data Values
        ''' <summary>
        ''' Per instance: values set through one instance are seen, and sent, only by that
        ''' instance.
        ''' </summary>
        Private oRequestMessage As New CALNENIX.Server.UniversalPaymentHandler.Messages.VoidAuthorizationRequest()


        ''' <summary>
        ''' oResponseMessage is assigned only on the success path; on any failure it keeps whatever
        ''' the caller passed in.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As CALNENIX.Server.UniversalPaymentHandler.Messages.Response) As String


            ' Starts empty because ValidateParameterValues appends to it and treats an empty
            ' result as valid.
            Dim sProcessStatus As String = ""

            Try
                'Validate known required Items
                If Not ValidateParameterValues(sProcessStatus) Then
                    ' The returned text may list several missing fields at once.
                    Return sProcessStatus 'Data Error
                End If

                'Load Parameter Codes for this Payment Handler
                If oRequestMessage.PaymentHandler.Length > 0 Then
                    ' Handler parameters are looked up by the handler code and stored on the
                    ' request itself, so they travel with it.
                    oRequestMessage.htPaymentHandler = [Global].InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                Else
                    sProcessStatus = "Error: Receipt type used is not associated with any payment handler" : Return sProcessStatus
                End If

                'Load Parameters for the Merchant(determined from receipt type)
                If oRequestMessage.MerchantID.Length > 0 Then
                    ' Merchant details are looked up by handler and MerchantID together;
                    ' MerchantLogon plays no part in this lookup.
                    oRequestMessage.htMerchant = [Global].InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                Else
                    sProcessStatus = "Error: Receipt type  used is not associated with any merchant logon" : Return sProcessStatus
                End If

                ' An empty table means the lookup found nothing configured for this handler, so
                ' sending is stopped before contacting anything.
                If oRequestMessage.htPaymentHandler.Count < 1 Then
                    sProcessStatus = "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)" : Return sProcessStatus
                End If

                If oRequestMessage.htMerchant.Count < 1 Then
                    sProcessStatus = "Error: Merchant logon/id associated with this receipt type has not been configured for the payment handler " & oRequestMessage.PaymentHandler & " in APP014"
                    Return sProcessStatus
                End If

                'TT#106252 - Missing Extended Data Values
                oRequestMessage.ExtendedData = _ExtendedData

                ' Blocks until the reply arrives. A reply that is not a Response fails the cast
                ' and ends in the Catch below as an error status.
                oResponseMessage = CType([Global].App.CurrentDeliveryStrategy.ProcessSync(oRequestMessage), CALNENIX.Server.UniversalPaymentHandler.Messages.Response)

                Return "SUCCESS" 'Successfully Processed Request

            Catch ex As Exception
                ' Any exception becomes text. For example, a connection failure with message
                ' "timeout" returns "Error : timeout"; note the space before the colon, unlike the
                ' other error texts.
                sProcessStatus = "Error : " & ex.Message
                Return sProcessStatus
            End Try

        End Function

        ''' <summary>
        ''' Appends to oStatus rather than replacing it. Example: a blank handler and a blank
        ''' merchant id give "Payment Handler is missing." and "Merchant Id is missing." on separate
        ''' lines, and False. A field left as Nothing throws on Trim, and Process reports that as an
        ''' error.
        ''' </summary>
        Private Function ValidateParameterValues(ByRef oStatus As String) As Boolean

            If oRequestMessage.AuthReference.Trim = "" Then
                oStatus &= "Authorization reference number from the pre-authorization is not set in this void transaction."
            End If

            If oRequestMessage.PaymentHandler.Trim = "" Then
                oStatus &= "Payment Handler is missing." & Environment.NewLine
            End If

            If oRequestMessage.MerchantID.Trim = "" Then
                oStatus &= "Merchant Id is missing." & Environment.NewLine
            End If

            ' True only when no message was appended; any text already in oStatus also counts as
            ' failure.
            If oStatus = "" Then Return True

            Return False

        End Function

        ''' <summary>
        ''' Every public property here is write-only and copies its value into the request
        ''' unchanged. Nothing can be read back, and only AuthReference, PaymentHandler and
        ''' MerchantID are checked by Process.
        ''' </summary>
        Public WriteOnly Property CustomerFirstName() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerFirstName = value
            End Set

        End Property

        Public WriteOnly Property CustomerLastName() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerLastName = value
            End Set

        End Property

        Public WriteOnly Property CustomerStreetAddressLine1() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine1 = value
            End Set

        End Property

        Public WriteOnly Property CustomerStreetAddressLine2() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerStreetLine2 = value
            End Set

        End Property

        Public WriteOnly Property CustomerCity() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerCity = value
            End Set

        End Property

        Public WriteOnly Property CustomerState() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerState = value
            End Set

        End Property

        Public WriteOnly Property CustomerPostalCode() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerPostalCode = value
            End Set

        End Property

        Public WriteOnly Property CustomerCountry() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerCountry = value
            End Set

        End Property

        Public WriteOnly Property CustomerEMail() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerEMail = value
            End Set

        End Property

        Public WriteOnly Property CustomerPhone() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerPhone = value
            End Set

        End Property

        Public WriteOnly Property CustomerIPAddress() As String

            Set(ByVal value As String)
                oRequestMessage.CustomerIPAddress = value
            End Set

        End Property

        ''' <summary>
        ''' Checked for blanks by validation and then used as the key for both parameter lookups.
        ''' </summary>
        Public WriteOnly Property PaymentHandler() As String

            Set(ByVal value As String)
                oRequestMessage.PaymentHandler = value
            End Set

        End Property

        Public WriteOnly Property MerchantLogon() As String

            Set(ByVal value As String)
                oRequestMessage.MerchantLogon = value
            End Set

        End Property

        ''' <summary>
        ''' Combined with PaymentHandler to find the merchant's configured details; a value with no
        ''' configuration makes Process stop with an error.
        ''' </summary>
        Public WriteOnly Property MerchantID() As String

            Set(ByVal value As String)
                oRequestMessage.MerchantID = value
            End Set

        End Property

        Public WriteOnly Property CreditCardNumber() As String

            Set(ByVal value As String)
                oRequestMessage.CreditCardNumber = value
            End Set

        End Property

        Public WriteOnly Property CreditCardExpMonth() As String

            Set(ByVal value As String)
                oRequestMessage.CreditCardExpMonth = value
            End Set

        End Property

        Public WriteOnly Property CreditCardExpYear() As String

            Set(ByVal value As String)
                oRequestMessage.CreditCardExpYear = value
            End Set

        End Property

        Public WriteOnly Property CreditCardCVV() As String

            Set(ByVal value As String)
                oRequestMessage.CreditCardCVV = value
            End Set

        End Property

        Public WriteOnly Property CreditCardTransactionCurrency() As String

            Set(ByVal value As String)
                oRequestMessage.TransactionCurrency = value
            End Set

        End Property

        ''' <summary>
        ''' Passed through as a Decimal with no rounding or sign check in this class.
        ''' </summary>
        Public WriteOnly Property CreditCardTransactionAmount() As Decimal

            Set(ByVal value As Decimal)
                oRequestMessage.TransactionAmount = value
            End Set

        End Property

        Public WriteOnly Property CalnenixReferenceCode() As String

            Set(ByVal value As String)
                oRequestMessage.CalnenixReferenceCode = value
            End Set

        End Property

        Public WriteOnly Property CalnenixCustomerIDReference() As String

            Set(ByVal value As String)
                oRequestMessage.CalnenixCustomerIDReference = value
            End Set

        End Property

        Public WriteOnly Property CalnenixOrderNoReference() As String

            Set(ByVal value As String)
                oRequestMessage.CalnenixOrderNoReference = value
            End Set

        End Property

        ''' <summary>
        ''' Reads the current user id from the application context on every access; nothing is
        ''' cached.
        ''' </summary>
        Private ReadOnly Property CalnenixUser() As String
            Get
                Return [Global].App.Context.UserId
            End Get
        End Property

        ''' <summary>
        ''' Required: a blank value after trimming makes validation fail before any lookup.
        ''' </summary>
        Public WriteOnly Property AuthReference() As String
            Set(ByVal value As String)
                oRequestMessage.AuthReference = value
            End Set
        End Property

        Public WriteOnly Property OriginalRequestToken() As String
            Set(ByVal value As String)
                oRequestMessage.OriginalRequestToken = value
            End Set
        End Property

        ''' <summary>
        ''' Empty or Nothing names are ignored. A repeated name overwrites the earlier value, so
        ''' adding "A"="1" and then "A"="2" leaves "2". Names compare case-sensitively with the
        ''' default dictionary comparer.
        ''' </summary>
        Public Sub AddToExtendData(ParamName As String, ParamValue As String)
            If Not String.IsNullOrEmpty(ParamName) Then
                If _ExtendedData Is Nothing Then
                    ' Created on first use. The same dictionary object is handed to the request in
                    ' Process, so later additions also show up in it.
                    _ExtendedData = New Dictionary(Of String, String)()
                End If

                If _ExtendedData.ContainsKey(ParamName) Then
                    _ExtendedData.Item(ParamName) = ParamValue
                Else
                    _ExtendedData.Add(ParamName, ParamValue)
                End If
            End If
        End Sub

    End Class

End Namespace
