' Stand-in for CyberSource.Clients.SoapWebReference.CCAuthReversalService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Reverses an authorization (authRequestID).</summary>
  Public Class CCAuthReversalService
    Public Property run As String
    Public Property authRequestID As String
    Public Property authRequestToken As String
  End Class
End Namespace
