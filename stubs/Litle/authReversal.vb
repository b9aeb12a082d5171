' Stand-in for Litle.Sdk.authReversal of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class authReversal
    Public Property id As String
    Public Property litleTxnId As Long
  End Class
End Namespace
