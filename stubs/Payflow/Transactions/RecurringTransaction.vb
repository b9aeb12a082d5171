' Stand-in for PayPal.Payments.Transactions.RecurringTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>A recurring billing profile action (A adds a profile).</summary>
  Public Class RecurringTransaction
    Inherits BaseTransaction

    Public Sub New(action As String, recurring As RecurringInfo, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New("RECURRING", Nothing, user, connection, invoice, tender, requestId)
    End Sub
  End Class
End Namespace
