Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Namespace ThirdPartyInterfaces.PaymentHandlerInterface
    ''' <summary>
    ''' An authorization the card issuer gave by voice, recorded at the gateway under its code.
    ''' </summary>
    Public Class ManualAuthorization
        Inherits PaymentHandlerRequest

        Public Sub New()
            MyBase.New(New ManualAuthorizationRequest)
        End Sub

        Public WriteOnly Property AuthReference() As String
            Set(ByVal Value As String)
                CType(oRequestMessage, ManualAuthorizationRequest).AuthReference = Value
            End Set
        End Property

        Public WriteOnly Property VerbalAuthorizationCode() As String
            Set(ByVal Value As String)
                CType(oRequestMessage, ManualAuthorizationRequest).VerbalAuthorizationCode = Value
            End Set
        End Property

    End Class

End Namespace
