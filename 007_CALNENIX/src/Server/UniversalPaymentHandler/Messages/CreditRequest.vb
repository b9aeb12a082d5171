Namespace Server.UniversalPaymentHandler.Messages
  ''' <summary>
  ''' Refunds an amount to a card.
  ''' </summary>
  <Serializable()>
  Public Class CreditRequest
    Inherits PaymentRequest

    Public Sub New()
      MyBase.New("CREDIT")
    End Sub

    ''' <summary>Reference of the settlement refunded; empty for a stand-alone credit.</summary>
    Public Property CaptureReference As String = String.Empty
  End Class
End Namespace
