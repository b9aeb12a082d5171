' Stand-in for CyberSource.Clients.SoapWebReference.PaySubscriptionCreateService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Creates a customer profile from a card or from an earlier payment (paymentRequestID).</summary>
  Public Class PaySubscriptionCreateService
    Public Property run As String
    Public Property paymentRequestID As String
    Public Property paymentRequestToken As String
  End Class
End Namespace
