' Stand-in for CyberSource.Clients.SoapWebReference.Card of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  Public Class Card
    Public Property accountNumber As String
    Public Property expirationMonth As String
    Public Property expirationYear As String
    Public Property cvNumber As String
    Public Property cvIndicator As String
    Public Property cardType As String
  End Class
End Namespace
