' Stand-in for the JetPay payment handler (CALNENIX.Server.PaymentHandler.JetPay), which is not
' supplied: it cannot be created, so the payment server answers every JetPay transaction with an
' error that the gateway is not available.
Namespace CALNENIX.Server.PaymentHandler
  Public Class JetPay
    Public Sub New(htPaymentHandler As Hashtable, htMerchant As Hashtable)
      Throw New NotSupportedException("The JetPay payment gateway is not available.")
    End Sub
  End Class
End Namespace
