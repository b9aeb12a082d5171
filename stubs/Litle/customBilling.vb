' Stand-in for Litle.Sdk.customBilling of the Vantiv (Litle) online SDK, with only the members the Vantiv
' handler uses; written from that handler.
Namespace Litle.Sdk
  ''' <summary>Billing descriptor shown on the card statement.</summary>
  Public Class customBilling
    Public Property descriptor As String
    Public Property phone As String
    Public Property url As String
    Public Property city As String
  End Class
End Namespace
