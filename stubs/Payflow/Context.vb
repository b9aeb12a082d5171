' Stand-in for PayPal.Payments.Common.Context of the Payflow SDK (the errors met while submitting
' a transaction), with only the members the VeriSign handler uses; written from that handler.
Namespace PayPal.Payments.Common
  Public Class Context
    Private ReadOnly _errors As New List(Of String)

    Public Sub AddError(message As String)
      _errors.Add(message)
    End Sub

    Public Function getErrorCount() As Integer
      Return _errors.Count
    End Function

    Public Overrides Function ToString() As String
      Return String.Join(Environment.NewLine, _errors)
    End Function
  End Class
End Namespace
