' Stand-in for PayPal.Payments.DataObjects.FraudResponse of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>Fraud screening messages; the stand-in gateway screens nothing.</summary>
  Public Class FraudResponse
    Public Property PreFpsMsg As String
    Public Property PostFpsMsg As String
  End Class
End Namespace
