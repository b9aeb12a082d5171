Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' Asks the gateway for the status of the transaction named by OriginalTransactionReference.
    ''' </summary>
    Public Class Inquire
        Inherits PaymentHandlerRequest

        Public Sub New()
            MyBase.New(New InquireRequest)
        End Sub

    End Class

End Namespace
