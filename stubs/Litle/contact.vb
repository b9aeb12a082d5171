' Stand-in for Litle.Sdk.contact of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class contact
    Public Property name As String
    Public Property firstName As String
    Public Property lastName As String
    Public Property addressLine1 As String
    Public Property addressLine2 As String
    Public Property city As String
    Public Property state As String
    Public Property zip As String
    Public Property email As String
    Public Property phone As String
    Public Property country As countryTypeEnum
  End Class
End Namespace
