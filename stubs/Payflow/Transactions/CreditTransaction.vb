' Stand-in for PayPal.Payments.Transactions.CreditTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Credits a card, stand-alone or against an earlier transaction.</summary>
  Public Class CreditTransaction
    Inherits BaseTransaction

    Public Sub New(user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New("CREDIT", Nothing, user, connection, invoice, tender, requestId)
    End Sub

    Public Sub New(origId As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New("CREDIT", origId, user, connection, invoice, tender, requestId)
    End Sub
  End Class
End Namespace
