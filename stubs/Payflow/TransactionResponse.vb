' Stand-in for PayPal.Payments.DataObjects.TransactionResponse of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>Result 0 is approval; see PayPal.Payments.Transactions.BaseTransaction for the other results.</summary>
  Public Class TransactionResponse
    Public Property Result As Integer
    Public Property Pnref As String
    Public Property RespMsg As String
    Public Property AuthCode As String
    Public Property AVSAddr As String
    Public Property AVSZip As String
    Public Property IAVS As String
    Public Property CVV2Match As String
    Public Property HostCode As String
    Public Property Duplicate As String
  End Class
End Namespace
