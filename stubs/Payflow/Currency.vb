' Stand-in for PayPal.Payments.DataObjects.Currency of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>An amount in a currency (USD when none is given).</summary>
  Public Class Currency
    Public Sub New(value As Decimal, Optional currencyCode As String = "USD")
      Me.Value = value
    End Sub

    Public ReadOnly Property Value As Decimal
  End Class
End Namespace
