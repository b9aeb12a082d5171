' Part of the stand-in for the Vantiv (Litle) online SDK (Litle.Sdk): a base the stand-in's
' request or response classes share; written from the Vantiv handler.
Namespace Litle.Sdk
  ''' <summary>Fields the authorization, credit and eCheck sale requests share; amount is in hundredths.</summary>
  Public Class transactionRequest
    Public Property id As String
    Public Property orderId As String
    Public Property amount As Long
    Public Property orderSource As orderSourceType
    Public Property billToAddress As contact
    Public Property card As cardType
    Public Property pos As pos
    Public Property customBilling As customBilling
  End Class
End Namespace
