' Settles a transaction for an incoming settlement request through ProcessTransaction, and turns
' any exception from it into an ERROR Response.
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Public Class Settlement
    Implements ISynchronousMessageProcessor

    Public Function ProcessSync(ByVal message As Messaging.IMessage) As Messaging.IMessage Implements ISynchronousMessageProcessor.ProcessSync
        Dim req As SettlementRequest = message
        Dim resp As Response
        Try
            Dim processor As New ProcessTransaction(req)
            resp = processor.SettleTransaction()
            Return resp
        Catch ex As Exception
            Return New Response With {.TransactionStatus = "ERROR", .ResponseMessage = ex.Message, .AuthorizationLog = ex.Message}
        Finally
            ' Finally runs after the return value has been taken, so clearing resp does not change
            ' what the caller receives.
            resp = Nothing
        End Try

    End Function
End Class
