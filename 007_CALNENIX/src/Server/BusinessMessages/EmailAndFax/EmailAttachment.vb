Namespace Server.BusinessMessages.EmailAndFax
  ''' <summary>
  ''' A file sent with an email; an inline one is referred to from the HTML body as cid:FileName.
  ''' </summary>
  <Serializable()>
  Public Class EmailAttachment
    Public Property FileName As String
    Public Property Content As Byte()
    Public Property IsInline As Boolean

    Public Sub New(fileName As String, content As Byte(), Optional isInline As Boolean = False)
      Me.FileName = fileName
      Me.Content = content
      Me.IsInline = isInline
    End Sub
  End Class
End Namespace
