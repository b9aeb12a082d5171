' Runs a customer profile request through a new ProcessTransaction and returns its response, or an
' ERROR response carrying the exception text if processing throws.
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Public Class CustomerProfile
    Implements ISynchronousMessageProcessor

    Public Function ProcessSync(ByVal message As Messaging.IMessage) As Messaging.IMessage Implements ISynchronousMessageProcessor.ProcessSync
        ' Narrowed before the Try, so a failure here escapes instead of becoming an ERROR
        ' response.
        Dim req As CustomerProfileRequest = message
        Dim resp As Response
        Try
            Dim processor As New ProcessTransaction(req)
            resp = processor.CustomerProfileTransaction()
            Return resp
        Catch ex As Exception
            Return New Response With {.TransactionStatus = "ERROR", .ResponseMessage = ex.Message, .AuthorizationLog = ex.Message}
        Finally
            resp = Nothing
        End Try

    End Function
End Class
