Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Settles a sale authorized by phone with a verbal authorization code.
  ''' </summary>
  <Serializable()>
  Public Class ManualAuthorizationRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("MANUAL-AUTH")
    End Sub

    Public Property AuthReference As String = String.Empty
    Public Property VerbalAuthorizationCode As String = String.Empty
  End Class
End Namespace
