' Handles a recurring-billing request message by passing it to ProcessTransaction and returning
' its Response. Any failure inside the Try comes back as an ERROR Response rather than an
' exception.
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Public Class RecurringBilling
    Implements ISynchronousMessageProcessor

    Public Function ProcessSync(ByVal message As Messaging.IMessage) As Messaging.IMessage Implements ISynchronousMessageProcessor.ProcessSync
        ' This conversion sits outside the Try, so a message of another type raises its exception
        ' to the caller.
        Dim req As RecurringBillingRequest = message
        Dim resp As Response
        Try
            Dim processor As New ProcessTransaction(req)
            resp = processor.RecurringBillingTransaction()
            Return resp
        Catch ex As Exception
            Return New Response With {.TransactionStatus = "ERROR", .ResponseMessage = ex.Message, .AuthorizationLog = ex.Message}
        Finally
            resp = Nothing
        End Try

    End Function
End Class
