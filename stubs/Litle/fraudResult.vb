' Stand-in for Litle.Sdk.fraudResult of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class fraudResult
    Public Property avsResult As String
    Public Property cardValidationResult As String
  End Class
End Namespace
