' Voids an authorization. A request dispatched here under the VoidAuthorizationRequest type name
' goes to ProcessTransaction, and its Response is returned, or an ERROR Response if it throws.
Imports CALNENIX.Messaging
Imports CALNENIX.Server.UniversalPaymentHandler.Messages

Public Class VoidAuthorization
    Implements ISynchronousMessageProcessor

    Public Function ProcessSync(ByVal message As Messaging.IMessage) As Messaging.IMessage Implements ISynchronousMessageProcessor.ProcessSync
        ' A message that is not a VoidAuthorizationRequest fails this conversion before the Try,
        ' so the caller sees the exception.
        Dim req As VoidAuthorizationRequest = message
        Dim resp As Response
        Try
            Dim processor As New ProcessTransaction(req)
            resp = processor.VoidAuthorization()
            Return resp
        Catch ex As Exception
            Return New Response With {.TransactionStatus = "ERROR", .ResponseMessage = ex.Message, .AuthorizationLog = ex.Message}
        Finally
            resp = Nothing
        End Try

    End Function
End Class
