Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' Stores a card at the gateway as a customer profile, or deletes one when
    ''' OriginalTransactionReference names it.
    ''' </summary>
    Public Class CustomerProfile
        Inherits PaymentHandlerRequest

        Public Sub New()
            MyBase.New(New CustomerProfileRequest)
        End Sub

    End Class

End Namespace
