' Stand-in for Litle.Sdk.authorizationResponse of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class authorizationResponse
    Inherits transactionResponse

    Public Property authCode As String
    Public Property fraudResult As fraudResult
    Public Property enhancedAuthResponse As enhancedAuthResponse
    Public Property accountUpdater As accountUpdater
  End Class
End Namespace
