' Stand-in for Litle.Sdk.echeckSale of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class echeckSale
    Inherits transactionRequest

    Public Property echeck As echeckType
  End Class
End Namespace
