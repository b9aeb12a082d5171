' Stand-in for the PayPal Express Checkout payment handler
' (CALNENIX.Server.PaymentHandler.PayPalExpressCheckout), which is not supplied: it answers every
' transaction with an error that the gateway is not available.
Namespace CALNENIX.Server.PaymentHandler
  Public Class PayPalExpressCheckout
    Inherits CALNENIX.Stubs.UnavailableGatewayHandler

    Public Sub New(htPaymentHandler As Hashtable, htMerchant As Hashtable)
      MyBase.New("PayPal Express Checkout")
    End Sub
  End Class
End Namespace
