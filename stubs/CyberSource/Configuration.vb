' Stand-in for CyberSource.Clients.Configuration of the CyberSource client, with only the members
' the CyberSource handler sets; written from that handler.
Namespace CyberSource.Clients
  ''' <summary>Client settings for one transaction.</summary>
  Public Class Configuration
    Public Property MerchantID As String
    Public Property KeysDirectory As String
    Public Property SendToProduction As Boolean
    Public Property ConnectionLimit As Integer
    ''' <summary>Seconds.</summary>
    Public Property Timeout As Integer
  End Class
End Namespace
