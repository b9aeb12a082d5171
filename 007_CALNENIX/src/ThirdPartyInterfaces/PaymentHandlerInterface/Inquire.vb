Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' Asks the gateway, with Process, for the state of the earlier transaction named by
    ''' OriginalTransactionReference.
    ''' </summary>
    Public Class Inquire
        Inherits PaymentClient(Of InquireRequest)

        Public WriteOnly Property OriginalTransactionReference() As String
            Set(ByVal value As String)
                oRequestMessage.OriginalTransactionReference = value
            End Set
        End Property

    End Class

End Namespace
