' Stand-in for PayPal.Payments.DataObjects.BaseTender of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>How a transaction is paid: the card or check (tender type C card, K check).</summary>
  Public Class BaseTender
    Public Sub New(tenderType As String, payment As Object)
      Me.Payment = payment
    End Sub

    Public ReadOnly Property Payment As Object
  End Class
End Namespace
