' Stand-in for the JetPay payment handler (CALNENIX.Server.PaymentHandler.JetPay), which is not
' supplied: it answers every transaction with an error that the gateway is not available.
Namespace CALNENIX.Server.PaymentHandler
  Public Class JetPay
    Inherits CALNENIX.Stubs.UnavailableGatewayHandler

    Public Sub New(htPaymentHandler As Hashtable, htMerchant As Hashtable)
      MyBase.New("JetPay")
    End Sub
  End Class
End Namespace
