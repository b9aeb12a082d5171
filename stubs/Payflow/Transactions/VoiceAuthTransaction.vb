' Stand-in for PayPal.Payments.Transactions.VoiceAuthTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Charges a card on a verbal authorization code obtained by phone.</summary>
  Public Class VoiceAuthTransaction
    Inherits BaseTransaction

    Public Sub New(authCode As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New("SALE", Nothing, user, connection, invoice, tender, requestId)
    End Sub
  End Class
End Namespace
