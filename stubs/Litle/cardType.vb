' Stand-in for Litle.Sdk.cardType of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>A card by number and expiry (MMYY), or by magnetic track data.</summary>
  Public Class cardType
    Public Property type As methodOfPaymentTypeEnum
    Public Property number As String
    Public Property expDate As String
    Public Property cardValidationNum As String
    Public Property track As String
  End Class
End Namespace
