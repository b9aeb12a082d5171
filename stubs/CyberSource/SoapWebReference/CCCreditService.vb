' Stand-in for CyberSource.Clients.SoapWebReference.CCCreditService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Credits the card, against a capture (captureRequestID) or stand-alone.</summary>
  Public Class CCCreditService
    Public Property run As String
    Public Property captureRequestID As String
    Public Property captureRequestToken As String
  End Class
End Namespace
