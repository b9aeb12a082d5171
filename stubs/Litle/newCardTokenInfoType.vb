' Stand-in for Litle.Sdk.newCardTokenInfoType of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class newCardTokenInfoType
    Public Property litleToken As String
    Public Property bin As String
    Public Property type As methodOfPaymentTypeEnum
    Public Property expDate As String
  End Class
End Namespace
