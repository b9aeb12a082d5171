' Stand-in for CyberSource.Clients.SoapWebReference.CCCaptureService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Captures an authorization (authRequestID), or a verbal authorization (authType "verbal").</summary>
  Public Class CCCaptureService
    Public Property run As String
    Public Property authRequestID As String
    Public Property authRequestToken As String
    Public Property authType As String
    Public Property verbalAuthCode As String
  End Class
End Namespace
