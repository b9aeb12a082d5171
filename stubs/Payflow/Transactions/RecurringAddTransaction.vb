' Stand-in for PayPal.Payments.Transactions.RecurringAddTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Adds a recurring billing profile.</summary>
  Public Class RecurringAddTransaction
    Inherits RecurringTransaction

    Public Sub New(user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, recurring As RecurringInfo, requestId As String)
      MyBase.New("A", recurring, user, connection, invoice, tender, requestId)
    End Sub
  End Class
End Namespace
