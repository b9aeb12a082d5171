' Stand-in plumbing (not a vendor API): the small loopback HTTP host that the stand-ins for outside
' servers (address quality, reporting, hotel reservation) answer on.
Imports System.Collections.Specialized
Imports System.Net
Imports System.Text
Imports System.Threading
Imports System.Web

Namespace CALNENIX.Stubs
  ''' <summary>
  ''' Listens on http://localhost:port/ and http://127.0.0.1:port/ only. Each request's fields
  ''' (query string and form-encoded body together) go to Answer with the request's path; a
  ''' failure in Answer is answered with status 500 and the message.
  ''' </summary>
  Public MustInherit Class StandInHttpService
    Implements IDisposable

    Private ReadOnly _Listener As New HttpListener
    Private _Worker As Thread

    Protected Sub New(port As Integer)
      _Listener.Prefixes.Add("http://localhost:" & port & "/")
      _Listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Public Sub Start()
      _Listener.Start()
      _Worker = New Thread(AddressOf Serve) With {.IsBackground = True}
      _Worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      If _Listener.IsListening Then _Listener.Stop()
      _Listener.Close()
    End Sub

    ''' <summary>The answer to one request: its status code, content type and body.</summary>
    Protected MustOverride Function Answer(path As String, fields As NameValueCollection) As StandInReply

    ''' <summary>An answer of form-encoded fields (a key may repeat for a list).</summary>
    Protected Shared Function FormReply(fields As NameValueCollection) As StandInReply
      Dim text As New StringBuilder
      For Each key As String In fields.AllKeys
        For Each value As String In If(fields.GetValues(key), New String() {})
          If text.Length > 0 Then text.Append("&"c)
          text.Append(HttpUtility.UrlEncode(key)).Append("="c).Append(HttpUtility.UrlEncode(value))
        Next
      Next
      Return New StandInReply(200, "application/x-www-form-urlencoded", Encoding.UTF8.GetBytes(text.ToString()))
    End Function

    Private Sub Serve()
      While _Listener.IsListening
        Dim context As HttpListenerContext
        Try
          context = _Listener.GetContext()
        Catch ex As Exception
          Return
        End Try
        Dim reply As StandInReply
        Try
          Dim fields As NameValueCollection = HttpUtility.ParseQueryString(context.Request.Url.Query)
          If context.Request.HasEntityBody Then
            Using reader As New IO.StreamReader(context.Request.InputStream, Encoding.UTF8)
              fields.Add(HttpUtility.ParseQueryString(reader.ReadToEnd()))
            End Using
          End If
          reply = Answer(context.Request.Url.AbsolutePath, fields)
        Catch ex As Exception
          reply = New StandInReply(500, "text/plain", Encoding.UTF8.GetBytes(ex.Message))
        End Try
        Try
          context.Response.StatusCode = reply.StatusCode
          context.Response.ContentType = reply.ContentType
          context.Response.ContentLength64 = reply.Body.Length
          context.Response.OutputStream.Write(reply.Body, 0, reply.Body.Length)
          context.Response.Close()
        Catch ex As Exception
        End Try
      End While
    End Sub
  End Class
End Namespace
