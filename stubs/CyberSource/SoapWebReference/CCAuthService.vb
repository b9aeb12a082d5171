' Stand-in for CyberSource.Clients.SoapWebReference.CCAuthService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Authorizes the card; run is "true" to run it.</summary>
  Public Class CCAuthService
    Public Property run As String
  End Class
End Namespace
