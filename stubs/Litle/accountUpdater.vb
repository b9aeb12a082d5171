' Stand-in for Litle.Sdk.accountUpdater of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>A replacement card the issuer reports; the stand-in gateway reports none.</summary>
  Public Class accountUpdater
    Public Property newCardTokenInfo As newCardTokenInfoType
    Public Property extendedCardResponse As extendedCardResponseType
  End Class
End Namespace
