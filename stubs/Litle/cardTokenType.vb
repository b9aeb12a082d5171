' Stand-in for Litle.Sdk.cardTokenType of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>A card by the token an earlier transaction returned.</summary>
  Public Class cardTokenType
    Public Property litleToken As String
    Public Property expDate As String
    Public Property cardValidationNum As String
  End Class
End Namespace
