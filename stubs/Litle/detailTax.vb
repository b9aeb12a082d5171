' Stand-in for Litle.Sdk.detailTax of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class detailTax
    Public Property taxAmount As String
    Public Property cardAcceptorTaxId As String
  End Class
End Namespace
