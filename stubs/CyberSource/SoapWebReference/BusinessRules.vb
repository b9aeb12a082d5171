' Stand-in for CyberSource.Clients.SoapWebReference.BusinessRules of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  ''' <summary>Which verification results the gateway may ignore ("true"/"false").</summary>
  Public Class BusinessRules
    Public Property ignoreAVSResult As String
    Public Property ignoreCVResult As String
    Public Property ignoreDAVResult As String
  End Class
End Namespace
