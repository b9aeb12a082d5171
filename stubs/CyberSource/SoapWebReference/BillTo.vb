' Stand-in for CyberSource.Clients.SoapWebReference.BillTo of the CyberSource client, with only the
' members the CyberSource handler uses; written from that handler.
Namespace CyberSource.Clients.SoapWebReference
  Public Class BillTo
    Public Property firstName As String
    Public Property lastName As String
    Public Property street1 As String
    Public Property street2 As String
    Public Property city As String
    Public Property state As String
    Public Property postalCode As String
    Public Property country As String
    Public Property email As String
    Public Property phoneNumber As String
    Public Property ipAddress As String
  End Class
End Namespace
