Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' Collects one manual authorization, a sale authorized by phone, and sends it with Process.
    ''' The server requires the verbal authorization code.
    ''' </summary>
    Public Class ManualAuthorization
        Inherits CardPaymentClient(Of ManualAuthorizationRequest)

        Public WriteOnly Property AuthReference() As String
            Set(ByVal value As String)
                oRequestMessage.AuthReference = value
            End Set
        End Property

        Public WriteOnly Property VerbalAuthorizationCode() As String
            Set(ByVal value As String)
                oRequestMessage.VerbalAuthorizationCode = value
            End Set
        End Property

    End Class

End Namespace
