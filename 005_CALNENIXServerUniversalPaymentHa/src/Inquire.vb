' Answers an inquiry request synchronously by delegating it to a new ProcessTransaction, with any
' exception turned into an ERROR response that carries the exception text.
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Public Class Inquire
    Implements ISynchronousMessageProcessor

    Public Function ProcessSync(ByVal message As Messaging.IMessage) As Messaging.IMessage Implements ISynchronousMessageProcessor.ProcessSync
        Dim req As InquireRequest = message
        Dim resp As Response
        Try
            ' Each call builds its own processor from the request.
            Dim processor As New ProcessTransaction(req)
            resp = processor.InquiryTransaction()
            Return resp
        Catch ex As Exception
            Return New Response With {.TransactionStatus = "ERROR", .ResponseMessage = ex.Message, .AuthorizationLog = ex.Message}
        Finally
            resp = Nothing
        End Try

    End Function
End Class
