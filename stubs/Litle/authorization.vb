' Stand-in for Litle.Sdk.authorization of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class authorization
    Inherits transactionRequest

    Public Property allowPartialAuth As Boolean
    Public Property token As cardTokenType
    Public Property enhancedData As enhancedData
    Public Property paypal As payPal
  End Class
End Namespace
