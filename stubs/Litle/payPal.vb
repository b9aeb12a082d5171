' Stand-in for Litle.Sdk.payPal of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class payPal
    Public Property token As String
    Public Property payerId As String
    Public Property transactionId As String
  End Class
End Namespace
