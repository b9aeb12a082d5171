' Stand-in for CyberSource.Clients.SoapWebReference.Subscription of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Subscription details; the handler only clears them.</summary>
  Public Class Subscription
  End Class
End Namespace
