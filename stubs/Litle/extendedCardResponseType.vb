' Stand-in for Litle.Sdk.extendedCardResponseType of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class extendedCardResponseType
    Public Property code As String
    Public Property message As String
  End Class
End Namespace
