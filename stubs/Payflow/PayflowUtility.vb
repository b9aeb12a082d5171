' Stand-in for PayPal.Payments.Common.Utility.PayflowUtility of the Payflow SDK, with only the
' members the VeriSign handler uses; written from that handler.
Imports PayPal.Payments.DataObjects

Namespace PayPal.Payments.Common.Utility
  Public NotInheritable Class PayflowUtility
    Private Sub New()
    End Sub

    ''' <summary>A new unique id for each request.</summary>
    Public Shared ReadOnly Property RequestId As String
      Get
        Return Guid.NewGuid().ToString("N")
      End Get
    End Property

    ''' <summary>"Transaction Successful." for result 0, else "Transaction Failed: " and the message.</summary>
    Public Shared Function GetStatus(response As Response) As String
      If response?.TransactionResponse Is Nothing Then Return "Transaction Failed: no response."
      If response.TransactionResponse.Result = 0 Then Return "Transaction Successful."
      Return "Transaction Failed: " & response.TransactionResponse.RespMsg
    End Function
  End Class
End Namespace
