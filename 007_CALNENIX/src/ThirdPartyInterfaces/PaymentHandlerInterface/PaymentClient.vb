Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' What the payment clients ManualAuthorization, CustomerProfile and Inquire share: one request
    ''' message, filled through write-only properties and sent with Process. The payment server
    ''' checks the fields that the request type needs and reports what is missing in the response.
    ''' </summary>
    Public MustInherit Class PaymentClient(Of TRequest As {PaymentRequest, New})

        Protected ReadOnly oRequestMessage As New TRequest

        ''' <summary>
        ''' Loads the handler and merchant settings (APP014) and sends the request through the
        ''' current delivery strategy. Returns "SUCCESS" once a response came back, whatever it
        ''' says; otherwise the error text, and oResponseMessage is left as passed.
        ''' </summary>
        Public Function Process(ByRef oResponseMessage As Response) As String
            Try
                If oRequestMessage.PaymentHandler.Length = 0 Then Return "Error: Receipt type used is not associated with any payment handler"
                If oRequestMessage.MerchantID.Length = 0 Then Return "Error: Receipt type used is not associated with any merchant logon"

                oRequestMessage.htPaymentHandler = [Global].InterfaceParameters.GetParamValues(oRequestMessage.PaymentHandler)
                oRequestMessage.htMerchant = [Global].InterfaceParameters.GetParamDetailValues(oRequestMessage.PaymentHandler, oRequestMessage.MerchantID)
                If oRequestMessage.htPaymentHandler.Count < 1 Then Return "Error: Payment handler associated with this receipt type has not been configured in the interface screen (APP014)"
                If oRequestMessage.htMerchant.Count < 1 Then Return "Error: Merchant logon/id associated with this receipt type has not been configured for the payment handler " & oRequestMessage.PaymentHandler & " in APP014"

                oResponseMessage = CType([Global].App.CurrentDeliveryStrategy.ProcessSync(oRequestMessage), Response)
                Return "SUCCESS"
            Catch ex As Exception
                Return "Error : " & ex.Message
            End Try
        End Function

        Public WriteOnly Property PaymentHandler() As String
            Set(ByVal value As String)
                oRequestMessage.PaymentHandler = value
            End Set
        End Property

        Public WriteOnly Property MerchantID() As String
            Set(ByVal value As String)
                oRequestMessage.MerchantID = value
            End Set
        End Property

        Public WriteOnly Property MerchantLogon() As String
            Set(ByVal value As String)
                oRequestMessage.MerchantLogon = value
            End Set
        End Property

    End Class

End Namespace
