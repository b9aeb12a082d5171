' Stand-in for CyberSource.Clients.SoapWebReference.PurchaseTotals of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  Public Class PurchaseTotals
    Public Property currency As String
    Public Property grandTotalAmount As String
  End Class
End Namespace
