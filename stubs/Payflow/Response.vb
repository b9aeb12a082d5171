' Stand-in for PayPal.Payments.DataObjects.Response of the Payflow SDK, with only the members the VeriSign handler uses;
' written from that handler.
Namespace PayPal.Payments.DataObjects
  ''' <summary>The answer to a submitted transaction.</summary>
  Public Class Response
    Public Property TransactionResponse As TransactionResponse
    Public Property FraudResponse As FraudResponse
    Public Property RecurringResponse As RecurringResponse
    Public Property ExtendDataList As New List(Of ExtendData)
    Public Property TransactionContext As New PayPal.Payments.Common.Context
  End Class
End Namespace
