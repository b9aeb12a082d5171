' Stand-in for CyberSource.Clients.SoapWebReference.CCAuthReversalReply of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  Public Class CCAuthReversalReply
    Public Property reasonCode As String
    Public Property authorizationCode As String
    Public Property requestDateTime As String
    Public Property processorResponse As String
    Public Property amount As String
  End Class
End Namespace
