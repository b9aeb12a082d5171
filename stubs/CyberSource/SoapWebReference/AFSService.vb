' Stand-in for CyberSource.Clients.SoapWebReference.AFSService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Fraud scoring; run is "true" to run it.</summary>
  Public Class AFSService
    Public Property run As String
    Public Property disableAVSScoring As String
  End Class
End Namespace
