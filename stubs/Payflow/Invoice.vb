' Stand-in for PayPal.Payments.DataObjects.Invoice of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>The amount, references, billing address and customer of a transaction.</summary>
  Public Class Invoice
    Public Property Amt As Currency
    Public Property PoNum As String
    Public Property InvNum As String
    Public Property CustRef As String
    Public Property Comment1 As String
    Public Property BillTo As BillTo
    Public Property CustomerInfo As CustomerInfo
  End Class
End Namespace
