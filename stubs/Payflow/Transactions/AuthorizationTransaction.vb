' Stand-in for PayPal.Payments.Transactions.AuthorizationTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Authorizes an amount on a card, or debits a bank account (check tender).</summary>
  Public Class AuthorizationTransaction
    Inherits BaseTransaction

    Public Sub New(user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New("AUTHORIZE", Nothing, user, connection, invoice, tender, requestId)
    End Sub
  End Class
End Namespace
