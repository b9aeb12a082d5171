' Collects an outgoing email as plain string fields and turns it into a send request when Send is
' called. Send copies the sender, reply-to, subject and body, and splits the semicolon-separated
' To, Cc, Bcc and attachment lists. For HTML bodies it rewrites paths under EmbedResourceDirectory
' to "cid:" references and attaches the referenced files from that directory. It then validates
' the request and hands it to App.CurrentDeliveryStrategy synchronously, raising an exception on
' either failure.
Imports System.IO

<Serializable()> _
<System.ComponentModel.Bindable(True)> _
<System.ComponentModel.ListBindable(True)> _
Public Class EmailManager


#Region "Member Variables"
    ''' <summary>
    ''' Kept in normalized form by its property setter, so Send can match it literally against the
    ''' body.
    ''' </summary>
    Private _EmbedResourceDirectory As String = String.Empty
    Private _FromEmail As String = String.Empty
    Private _FromName As String = String.Empty
    Private _ReplyTo As String = String.Empty
    Private _To As String = String.Empty
    Private _Cc As String = String.Empty
    Private _Bcc As String = String.Empty
    Private _Attachment As String = String.Empty
    Private _Subject As String = String.Empty
    Private _Body As String = String.Empty
    ''' <summary>
    ''' Embedding only happens when this is True and EmbedResourceDirectory is non-empty.
    ''' </summary>
    Private _IsBodyHtml As Boolean 'Optional 

    Private _ActivityId As Long

#End Region

#Region "Properties"
    Public Property FromEmail() As String
        Get
            Return _FromEmail
        End Get
        Set(ByVal Value As String)
            _FromEmail = Value
        End Set
    End Property

    Public Property FromName() As String
        Get
            Return _FromName
        End Get
        Set(ByVal Value As String)
            _FromName = Value
        End Set
    End Property

    Public Property [To]() As String
        Get
            Return _To
        End Get
        Set(ByVal Value As String)
            _To = Value
        End Set
    End Property

    Public Property ReplyTo() As String
        Get
            Return _ReplyTo
        End Get
        Set(ByVal Value As String)
            _ReplyTo = Value
        End Set
    End Property

    Public Property Cc() As String
        Get
            Return _Cc
        End Get
        Set(ByVal Value As String)
            _Cc = Value
        End Set
    End Property

    Public Property Bcc() As String
        Get
            Return _Bcc
        End Get
        Set(ByVal Value As String)
            _Bcc = Value
        End Set
    End Property

    Public Property Attachment() As String
        Get
            Return _Attachment
        End Get
        Set(ByVal Value As String)
            _Attachment = Value
        End Set
    End Property

    Public Property Subject() As String
        Get
            Return _Subject
        End Get
        Set(ByVal Value As String)
            _Subject = Value
        End Set
    End Property

    Public Property Body() As String
        Get
            Return _Body
        End Get
        Set(ByVal Value As String)
            _Body = Value
        End Set
    End Property

    Public Property IsBodyHtml() As Boolean
        Get
            Return _IsBodyHtml
        End Get
        Set(ByVal Value As Boolean)
            _IsBodyHtml = Value
        End Set
    End Property


    Public Property ActivityId() As Long
        Get
            Return _ActivityId
        End Get
        Set(ByVal value As Long)
            _ActivityId = value
        End Set
    End Property

    Public Property EmbedResourceDirectory() As String
        Get
            Return _EmbedResourceDirectory
        End Get
        Set(ByVal Value As String)
            _EmbedResourceDirectory = Value
            ' Null or empty is stored unchanged; anything else is trimmed, given backslashes and a
            ' trailing backslash, e.g. " C:/res " becomes "C:\res\".
            If Not String.IsNullOrEmpty(_EmbedResourceDirectory) Then
                _EmbedResourceDirectory = _EmbedResourceDirectory.Trim().Replace("/", "\")
                If Not _EmbedResourceDirectory.EndsWith("\") Then
                    _EmbedResourceDirectory = String.Format("{0}\", _EmbedResourceDirectory)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' Returns True or throws; it never returns False. The body rewrite must come before the
    ''' embedded-file scan, because the scan looks in request.Body for "cid:" plus each file name.
    ''' </summary>
    Public Function Send() As Boolean

        Dim request As New Server.BusinessMessages.EmailAndFax.SendEmailRequest()
        With request
            .From.Address = _FromEmail
            .From.DisplayName = _FromName
            .ReplyTo.Address = Me.ReplyTo
            If Me.IsBodyHtml AndAlso Not String.IsNullOrEmpty(Me.EmbedResourceDirectory) Then
                ' With directory "C:\res\", the body text "C:\res\logo.png" becomes
                ' "cid:logo.png". The replace is ordinal and case-sensitive, so only text written
                ' exactly like the normalized directory, with backslashes, is rewritten.
                .Body = Me.Body.Replace(Me.EmbedResourceDirectory, "cid:")
            Else
                .Body = Me.Body
            End If

            .Subject = Me.Subject
            .IsBodyHtml = Me.IsBodyHtml
            .ActivityId = Me.ActivityId
        End With

        If Me.To.Length > 0 Then
            For Each address As String In Me.To.Split(";"c)
                request.[To].Add(New Server.BusinessMessages.EmailAndFax.EmailAddress(address, address))
            Next
        End If

        If Me.Cc.Length > 0 Then
            For Each address As String In Me.Cc.Split(";"c)
                request.Cc.Add(New Server.BusinessMessages.EmailAndFax.EmailAddress(address, address))
            Next
        End If

        If Me.Bcc.Length > 0 Then
            For Each address As String In Me.Bcc.Split(";"c)
                request.Bcc.Add(New Server.BusinessMessages.EmailAndFax.EmailAddress(address, address))
            Next
        End If

        If Me.Attachment.Length > 0 Then
            ' Each path is read whole through GetBytes. A path that does not exist gets Nothing as
            ' its content.
            For Each file As String In Me.Attachment.Split(";"c)
                request.Attachments.Add(New Server.BusinessMessages.EmailAndFax.EmailAttachment(file, GetBytes(file)))
            Next
        End If

        If Me.IsBodyHtml AndAlso Not String.IsNullOrEmpty(Me.EmbedResourceDirectory) Then
            ' Only files directly in the directory are listed. A missing directory makes GetFiles
            ' throw before anything is sent.
            Dim dir As New DirectoryInfo(Me.EmbedResourceDirectory)
            For Each fileInfo As FileInfo In dir.GetFiles()
                ' This is a case-sensitive substring test, so a file is attached only if the
                ' rewritten body references its exact name.
                If request.Body.IndexOf(String.Format("cid:{0}", fileInfo.Name)) > -1 Then
                    request.Attachments.Add(New Server.BusinessMessages.EmailAndFax.EmailAttachment(fileInfo.ToString(), GetBytes(fileInfo.FullName), True))
                End If
            Next
        End If

        If request.Validate Then
            ' The cast throws if the current delivery strategy does not implement
            ' ISynchronousMessageProcessor. A response that is not successful surfaces its Message
            ' through the exception.
            Dim response = CType(CType(App.CurrentDeliveryStrategy, Messaging.ISynchronousMessageProcessor).ProcessSync(request), Server.BusinessMessages.EmailAndFax.SendEmailResponse)
            If (Not response.Success) Then
                Throw New Exceptions.EmailAndFax.SendEMailFailureException(response.Message)
            End If
        Else
            ' Nothing is sent when validation fails.
            Throw New Exceptions.EmailAndFax.InvalidEmailMessageException()
        End If


        Return True

    End Function


    Private Function GetBytes(ByVal FilePath As String) As Byte()
        ' Returns Nothing rather than throwing when the file is absent. Otherwise it returns the
        ' file's whole contents held in memory.
        Dim buffer() As Byte = Nothing
        If File.Exists(FilePath) Then
            buffer = File.ReadAllBytes(FilePath)
        End If

        Return buffer
    End Function

#End Region

End Class
