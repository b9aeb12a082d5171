' Answers a reference-transaction request by building ProcessTransaction from it and returning the
' Response of its ReferenceTransaction call.
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Public Class ReferenceTransaction
    Implements ISynchronousMessageProcessor

    Public Function ProcessSync(ByVal message As Messaging.IMessage) As Messaging.IMessage Implements ISynchronousMessageProcessor.ProcessSync
        Dim req As ReferenceTransactionRequest = message
        Dim resp As Response
        Try
            Dim processor As New ProcessTransaction(req)
            resp = processor.ReferenceTransaction()
            Return resp
        Catch ex As Exception
            ' Failures are reported in the reply: status "ERROR", with the exception message
            ' copied into both ResponseMessage and AuthorizationLog.
            Return New Response With {.TransactionStatus = "ERROR", .ResponseMessage = ex.Message, .AuthorizationLog = ex.Message}
        Finally
            resp = Nothing
        End Try

    End Function
End Class
