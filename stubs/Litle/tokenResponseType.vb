' Stand-in for Litle.Sdk.tokenResponseType of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class tokenResponseType
    Public Property litleToken As String
    Public Property tokenResponseCode As String
    Public Property tokenMessage As String
  End Class
End Namespace
