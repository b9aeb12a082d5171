' Stand-in plumbing (not a vendor API): one answer of a loopback HTTP stand-in.
Namespace CALNENIX.Stubs
  Public Class StandInReply
    Public ReadOnly Property StatusCode As Integer
    Public ReadOnly Property ContentType As String
    Public ReadOnly Property Body As Byte()

    Public Sub New(statusCode As Integer, contentType As String, body As Byte())
      Me.StatusCode = statusCode
      Me.ContentType = contentType
      Me.Body = body
    End Sub

    Public Shared Function NotFound(what As String) As StandInReply
      Return New StandInReply(404, "text/plain", Text.Encoding.UTF8.GetBytes(what & " not found."))
    End Function
  End Class
End Namespace
