' Stand-in for CyberSource.Clients.SoapWebReference.RecurringSubscriptionInfo of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>A customer profile: its id, or the frequency and amount of a new one.</summary>
  Public Class RecurringSubscriptionInfo
    Public Property subscriptionID As String
    Public Property frequency As String
    Public Property amount As String
  End Class
End Namespace
