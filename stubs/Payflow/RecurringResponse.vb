' Stand-in for PayPal.Payments.DataObjects.RecurringResponse of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  Public Class RecurringResponse
    Public Property ProfileId As String
    Public Property RPRef As String
    Public Property TrxResult As String
    Public Property TrxRespMsg As String
  End Class
End Namespace
