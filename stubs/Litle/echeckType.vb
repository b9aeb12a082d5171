' Stand-in for Litle.Sdk.echeckType of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  Public Class echeckType
    Public Property accNum As String
    Public Property routingNum As String
    Public Property checkNum As String
    Public Property accType As echeckAccountTypeEnum
  End Class
End Namespace
