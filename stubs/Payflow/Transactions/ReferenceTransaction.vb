' Stand-in for PayPal.Payments.Transactions.ReferenceTransaction of the Payflow SDK, with only the constructors
' the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Transactions
  ''' <summary>A transaction on the card or account of an earlier one: trxType S sale, C credit, A authorization, V void.</summary>
  Public Class ReferenceTransaction
    Inherits BaseTransaction

    Public Sub New(trxType As String, origId As String, user As UserInfo, connection As PayflowConnectionData, invoice As Invoice, tender As BaseTender, requestId As String)
      MyBase.New(Operation(trxType), origId, user, connection, invoice, tender, requestId)
    End Sub

    Private Shared Function Operation(trxType As String) As String
      Select Case trxType
        Case "S" : Return "SALE"
        Case "C" : Return "CREDIT"
        Case "A" : Return "AUTHORIZE"
        Case "V" : Return "VOID"
        Case Else : Return trxType
      End Select
    End Function
  End Class
End Namespace
