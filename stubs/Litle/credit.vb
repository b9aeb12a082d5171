' Stand-in for Litle.Sdk.credit of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class credit
    Inherits transactionRequest
  End Class
End Namespace
