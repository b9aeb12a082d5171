' Stand-in for CyberSource.Clients.SoapWebReference.DAVReply of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>The reply of address verification, which the stand-in gateway does not run.</summary>
  Public Class DAVReply
    Public Property reasonCode As String
  End Class
End Namespace
