' Stand-in for Litle.Sdk.authReversalResponse of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class authReversalResponse
    Inherits transactionResponse
  End Class
End Namespace
