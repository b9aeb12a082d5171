Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Charges or credits the card stored with a customer profile.
  ''' </summary>
  <Serializable()>
  Public Class ReferenceTransactionRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("REFERENCE-TRANSACTION")
    End Sub

    Public Property ProfileID As String = String.Empty
    ''' <summary>SALE, CREDIT or empty (authorization).</summary>
    Public Property ReferenceTransactionType As String = String.Empty
  End Class
End Namespace
