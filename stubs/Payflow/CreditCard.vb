' Stand-in for PayPal.Payments.DataObjects.CreditCard of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>A card: number, expiry (MMYY) and security code.</summary>
  Public Class CreditCard
    Public Sub New(acct As String, expDate As String)
      Me.Acct = acct
      Me.ExpDate = expDate
    End Sub

    Public ReadOnly Property Acct As String
    Public ReadOnly Property ExpDate As String
    Public Property Cvv2 As String
  End Class
End Namespace
