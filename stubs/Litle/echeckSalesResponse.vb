' Stand-in for Litle.Sdk.echeckSalesResponse of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class echeckSalesResponse
    Inherits transactionResponse
  End Class
End Namespace
