' Stand-in for PayPal.Payments.DataObjects.CardTender of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  Public Class CardTender
    Inherits BaseTender

    Public Sub New(card As CreditCard)
      MyBase.New("C", card)
    End Sub
  End Class
End Namespace
