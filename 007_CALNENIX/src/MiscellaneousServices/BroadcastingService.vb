' Sends and fetches broadcast messages by wrapping them in request objects and passing those
' synchronously through the application's current delivery strategy, which must implement
' ISynchronousMessageProcessor. The string Send overloads build a BroadcastMessage from the
' current user context and pass it to the message-based Send. Receive sends a user id and a last
' message id, taking both the user and the delivery strategy either from the global App or from a
' supplied ApplicationFacade. Exceptions from the processor are rethrown to the caller.
Imports CALNENIX.Server.BusinessMessages.BroadcastingServices
Imports CALNENIX.Messaging
Imports Milerel
Imports CALNENIX.Server.BusinessMessages.PublishingServices
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.Configuration
Imports CALNENIX.API.Core

Namespace MiscellaneousServices
<Serializable()> Public Class BroadcastingService

    ''' <summary>
    ''' Returns True only when a response comes back with Result set; a missing response or a False
    ''' result both give False.
    ''' </summary>
    Public Shared Function Send(ByVal BroadcastMessage As BroadcastMessage) As Boolean
        Try
            Dim BroadcastmessageSendRequest As BroadcastMessageSendRequest = New BroadcastMessageSendRequest
            Dim BroadcastmessageSendResponse As BroadcastMessageSendResponse

            BroadcastmessageSendRequest.Message = BroadcastMessage
            BroadcastmessageSendResponse = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(BroadcastmessageSendRequest)

            If Not BroadcastmessageSendResponse Is Nothing AndAlso BroadcastmessageSendResponse.Result Then
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try

        Return False
    End Function

    Public Shared Function Send(ByVal Subject As String, ByVal Message As String) As Boolean
        ' Passes an empty receiver, which makes the message public.
        Return Send(Subject, Message, "")
    End Function


    Public Shared Function Send(ByVal Subject As String, ByVal Message As String, ByVal Receiver As String) As Boolean
        Dim BroadcastMessage As New BroadcastMessage

        With BroadcastMessage
            .Message = Message
            .Subject = Subject
            .Receiver = Receiver
            ' Receiver must not be Nothing because Trim is called on it; "  " trims to blank and
            ' gives a public message, while any name gives a private one.
            .IsPrivate = (Receiver.Trim <> "")
            .Sender = App.Context.UserId & " (" & App.Context.UserId & ")"
        End With

        Return Send(BroadcastMessage)
    End Function

    ''' <summary>
    ''' Sends the current user's id with LastMessageId and returns the server's Messages unchanged,
    ''' or Nothing when no response comes back.
    ''' </summary>
    Public Shared Function Receive(ByVal LastMessageId As Long) As BroadcastMessages
        Dim BroadcastmessageReceiveRequest As BroadcastMessageReceiveRequest
        Dim BroadcastmessageReceiveResponse As BroadcastMessageReceiveResponse
        Try
            BroadcastmessageReceiveRequest = New BroadcastMessageReceiveRequest

            BroadcastmessageReceiveRequest.UserId = App.Context.UserId
            BroadcastmessageReceiveRequest.LastMessageId = LastMessageId

            BroadcastmessageReceiveResponse = CType(Global.App.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(BroadcastmessageReceiveRequest)

            If Not BroadcastmessageReceiveResponse Is Nothing Then
                Return BroadcastmessageReceiveResponse.Messages
            End If

        Catch ex As Exception
            Throw ex
        Finally
            BroadcastmessageReceiveRequest = Nothing
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Works like the other Receive but takes the user and the delivery strategy from the given
    ''' facade instead of the global App, so it can serve a context other than the current one.
    ''' </summary>
    Public Shared Function Receive(ByVal LastMessageId As Integer, Facade As ApplicationFacade) As BroadcastMessages
        Dim BroadcastmessageReceiveRequest As BroadcastMessageReceiveRequest
        Dim BroadcastmessageReceiveResponse As BroadcastMessageReceiveResponse
        Try
            BroadcastmessageReceiveRequest = New BroadcastMessageReceiveRequest

            BroadcastmessageReceiveRequest.UserId = Facade.Context.UserId
            BroadcastmessageReceiveRequest.LastMessageId = LastMessageId

            BroadcastmessageReceiveResponse = CType(Facade.CurrentDeliveryStrategy, ISynchronousMessageProcessor).ProcessSync(BroadcastmessageReceiveRequest)

            If Not BroadcastmessageReceiveResponse Is Nothing Then
                Return BroadcastmessageReceiveResponse.Messages
            End If

        Catch ex As Exception
            Throw ex
        Finally
            BroadcastmessageReceiveRequest = Nothing
        End Try
        Return Nothing
    End Function
End Class
End Namespace
