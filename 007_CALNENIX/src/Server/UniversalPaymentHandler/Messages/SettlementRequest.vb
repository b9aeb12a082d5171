Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Settles (captures) an earlier authorization.
  ''' </summary>
  <Serializable()>
  Public Class SettlementRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("SALE")
    End Sub

    ''' <summary>Reference of the authorization to settle.</summary>
    Public Property AuthReference As String = String.Empty
  End Class
End Namespace
