' Part of the stand-in for the Vantiv (Litle) online SDK (Litle.Sdk): a base the stand-in's
' request or response classes share; written from the Vantiv handler.
Namespace Litle.Sdk
  ''' <summary>Fields every response shares: the response code, its message and the transaction id.</summary>
  Public Class transactionResponse
    Public Property response As String
    Public Property message As String
    Public Property litleTxnId As Long
    Public Property tokenResponse As tokenResponseType
  End Class
End Namespace
