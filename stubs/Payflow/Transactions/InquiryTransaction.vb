' Stand-in for PayPal.Payments.Transactions.InquiryTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Asks for an earlier transaction.</summary>
  Public Class InquiryTransaction
    Inherits BaseTransaction

    Public Sub New(origId As String, user As UserInfo, connection As PayflowConnectionData, requestId As String)
      MyBase.New("INQUIRY", origId, user, connection, Nothing, Nothing, requestId)
    End Sub
  End Class
End Namespace
