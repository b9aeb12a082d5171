' Stand-in for Litle.Sdk.fundingSource of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class fundingSource
    Public Property type As fundingSourceTypeEnum
  End Class
End Namespace
