Namespace Server.BusinessMessages.FileUploadDownload
  ''' <summary>
  ''' The downloaded Content, whether the file Exists and its ServerPath, or the merged Resources
  ''' with each row's outcome.
  ''' </summary>
  <Serializable()>
  Public Class FileOperationResponse
    Inherits Messaging.Authentication.MessageWithAccessToken

    Public Property Content As Byte()
    Public Property Exists As Boolean
    Public Property ServerPath As String
    Public Property Resources As DataTable
  End Class
End Namespace
