' Stand-in for CyberSource.Clients.SoapWebReference.CCCreditReply of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  Public Class CCCreditReply
    Public Property reasonCode As String
    Public Property requestDateTime As String
    Public Property reconciliationID As String
    Public Property amount As String
  End Class
End Namespace
