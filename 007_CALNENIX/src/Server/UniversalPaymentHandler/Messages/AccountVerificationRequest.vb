Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Verifies a card without charging it (zero-amount authorization).
  ''' </summary>
  <Serializable()>
  Public Class AccountVerificationRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("ACCOUNT-VERIFICATION")
    End Sub

    Public Property OriginalTransactionReference As String = String.Empty
  End Class
End Namespace
