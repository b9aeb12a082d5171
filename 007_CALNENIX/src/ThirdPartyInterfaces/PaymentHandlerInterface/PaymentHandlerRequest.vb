Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' Collects one payment request through write-only properties and sends it with Process, as
    ''' Authorization and AccountVerification do, for the requests that need no checks of their own
    ''' (ManualAuthorization, CustomerProfile, Inquire).
    ''' </summary>
    Public MustInherit Class PaymentHandlerRequest

        Protected ReadOnly oRequestMessage As PaymentRequest

        Protected Sub New(ByVal RequestMessage As PaymentRequest)
            oRequestMessage = RequestMessage
        End Sub

        ''' <summary>
        ''' Returns "SUCCESS" only when the request was sent and a response came back; otherwise
        ''' error text, and oResponseMessage is left as the caller passed it.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As Response) As String
            Try
                If oRequestMessage.PaymentHandler.Length = 0 Then Return "Error: Receipt type used is not associated with any payment handler"
                If oRequestMessage.MerchantID.Length = 0 Then Return "Error: Receipt type used is not associated with any merchant logon"
                oRequestMessage.htPaymentHandler = InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                oRequestMessage.htMerchant = InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                If oRequestMessage.htPaymentHandler.Count < 1 Then
                    Return "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                ElseIf oRequestMessage.htMerchant.Count < 1 Then
                    Return "Error: Merchant logon/id associated with this receipt type  has not been configured for the payment handler " & oRequestMessage.PaymentHandler & " in APP014"
                End If

                oResponseMessage = CType(CType(Global.App.CurrentDeliveryStrategy, CALNENIX.Messaging.ISynchronousMessageProcessor).ProcessSync(oRequestMessage), Response)
                Return "SUCCESS"
            Catch ex As Exception
                Return "Error : " & ex.Message
            End Try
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

        Public WriteOnly Property OriginalTransactionReference() As String
            Set(ByVal Value As String)
                oRequestMessage.OriginalTransactionReference = Value
            End Set
        End Property
#End Region

    End Class

End Namespace
