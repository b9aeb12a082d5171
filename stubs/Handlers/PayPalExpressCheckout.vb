' Stand-in for the PayPal Express Checkout payment handler
' (CALNENIX.Server.PaymentHandler.PayPalExpressCheckout), which is not supplied: it cannot be
' created, so the payment server answers every such transaction with an error that the gateway
' is not available.
Namespace CALNENIX.Server.PaymentHandler
  Public Class PayPalExpressCheckout
    Public Sub New(htPaymentHandler As Hashtable, htMerchant As Hashtable)
      Throw New NotSupportedException("The PayPal Express Checkout payment gateway is not available.")
    End Sub
  End Class
End Namespace
