Imports System.Runtime.Serialization

Namespace Server.BusinessMessages.FileUploadDownload
  ''' <summary>
  ''' A file upload, download or delete on the server failed.
  ''' </summary>
  <Serializable()>
  Public Class IOOperationException
    Inherits Exception

    Public Sub New(message As String)
      MyBase.New(message)
    End Sub

    Public Sub New(message As String, innerException As Exception)
      MyBase.New(message, innerException)
    End Sub

    Protected Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  End Class
End Namespace
