Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' Collects one customer profile request (a card stored at the gateway for later charges) and
    ''' sends it with Process.
    ''' </summary>
    Public Class CustomerProfile
        Inherits CardPaymentClient(Of CustomerProfileRequest)

        Public WriteOnly Property CardType() As String
            Set(ByVal value As String)
                oRequestMessage.CardType = value
            End Set
        End Property

        Public WriteOnly Property OriginalTransactionReference() As String
            Set(ByVal value As String)
                oRequestMessage.OriginalTransactionReference = value
            End Set
        End Property

    End Class

End Namespace
