' Stand-in for Litle.Sdk.creditResponse of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class creditResponse
    Inherits transactionResponse
  End Class
End Namespace
