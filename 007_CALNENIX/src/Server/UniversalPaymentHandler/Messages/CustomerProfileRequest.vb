Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Creates or updates a customer profile (stored card) at the gateway.
  ''' </summary>
  <Serializable()>
  Public Class CustomerProfileRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("CUSTOMER-PROFILE")
    End Sub

    Public Property OriginalTransactionReference As String = String.Empty
  End Class
End Namespace
