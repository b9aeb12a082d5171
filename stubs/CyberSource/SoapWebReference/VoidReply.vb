' Stand-in for CyberSource.Clients.SoapWebReference.VoidReply of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>The reply to a void of a capture or credit; the handler never requests one.</summary>
  Public Class VoidReply
    Public Property requestDateTime As String
    Public Property amount As String
  End Class
End Namespace
