' Stand-in for CyberSource.Clients.SoapWebReference.PaySubscriptionUpdateService of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Updates the customer profile named in recurringSubscriptionInfo.</summary>
  Public Class PaySubscriptionUpdateService
    Public Property run As String
  End Class
End Namespace
