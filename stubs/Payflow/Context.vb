' Stand-in for PayPal.Payments.Common.Context of the Payflow SDK (the errors met while submitting
' a transaction), with only the member the VeriSign handler uses; written from that handler.
Namespace PayPal.Payments.Common
  ''' <summary>The stand-in gateway is in process and always answers, so no submit meets an error.</summary>
  Public Class Context
    Public Function getErrorCount() As Integer
      Return 0
    End Function
  End Class
End Namespace
