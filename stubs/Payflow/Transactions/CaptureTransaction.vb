' Stand-in for PayPal.Payments.Transactions.CaptureTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>Captures an earlier authorization.</summary>
  Public Class CaptureTransaction
    Inherits BaseTransaction

    Public Sub New(origId As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, requestId As String)
      MyBase.New("CAPTURE", origId, user, connection, invoice, Nothing, requestId)
    End Sub

    Public Sub New(origId As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New("CAPTURE", origId, user, connection, invoice, tender, requestId)
    End Sub
  End Class
End Namespace
