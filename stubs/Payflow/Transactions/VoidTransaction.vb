' Stand-in for PayPal.Payments.Transactions.VoidTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Voids an earlier transaction.</summary>
  Public Class VoidTransaction
    Inherits BaseTransaction

    Public Sub New(origId As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, requestId As String)
      MyBase.New("VOID", origId, user, connection, invoice, Nothing, requestId)
    End Sub
  End Class
End Namespace
