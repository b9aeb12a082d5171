' Stand-in for PayPal.Payments.DataObjects.CustomerInfo of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  Public Class CustomerInfo
    Public Property CustIP As String
    Public Property CustId As String
  End Class
End Namespace
