Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Asks the gateway for the state of an earlier transaction (OriginalTransactionReference).
  ''' </summary>
  <Serializable()>
  Public Class InquireRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("INQUIRE")
    End Sub

    Public Property OriginalTransactionReference As String = String.Empty
  End Class
End Namespace
