Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Voids an earlier authorization.
  ''' </summary>
  <Serializable()>
  Public Class VoidAuthorizationRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("VOID-PRE-SALE")
    End Sub

    ''' <summary>Reference of the authorization to void.</summary>
    Public Property AuthReference As String = String.Empty
  End Class
End Namespace
