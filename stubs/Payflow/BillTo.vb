' Stand-in for PayPal.Payments.DataObjects.BillTo of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  Public Class BillTo
    Public Property BillToFirstName As String
    Public Property BillToLastName As String
    Public Property BillToStreet As String
    Public Property BillToStreet2 As String
    Public Property BillToCity As String
    Public Property BillToState As String
    Public Property BillToZip As String
    Public Property BillToCountry As String
    Public Property BillToEmail As String
    Public Property BillToPhone As String
    Public Property BillToHomePhone As String
  End Class
End Namespace
