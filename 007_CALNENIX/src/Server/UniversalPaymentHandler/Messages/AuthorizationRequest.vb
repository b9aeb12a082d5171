Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Authorizes (reserves) an amount on a card or a PayPal account.
  ''' </summary>
  <Serializable()>
  Public Class AuthorizationRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("PRE-SALE")
    End Sub

    Public Property PaypalToken As String = String.Empty
    Public Property PaypalPayorId As String = String.Empty
    Public Property PaypalTransactionId As String = String.Empty
  End Class
End Namespace
