' Stand-in for CyberSource.Clients.SoapWebReference.CCAuthReply of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  Public Class CCAuthReply
    Public Property reasonCode As String
    Public Property authorizationCode As String
    Public Property avsCode As String
    Public Property cvCode As String
    Public Property authorizedDateTime As String
    Public Property reconciliationID As String
    Public Property processorResponse As String
    Public Property amount As String
  End Class
End Namespace
