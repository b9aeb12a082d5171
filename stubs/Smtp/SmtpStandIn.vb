' Stand-in for the SMTP server that the server's email processor sends through: a small loopback
' SMTP receiver that keeps every message it accepts.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace CALNENIX.Stubs
  ''' <summary>
  ''' Listens on 127.0.0.1:port and speaks the plain SMTP a mail client needs: HELO/EHLO, MAIL
  ''' FROM, RCPT TO, DATA, RSET, NOOP and QUIT; anything else is answered 502. MAIL needs HELO/EHLO
  ''' first, RCPT needs MAIL, DATA needs a recipient (503 otherwise). Each accepted message is
  ''' added to Messages.
  ''' </summary>
  Public Class SmtpStandIn
    Implements IDisposable

    Private ReadOnly _Listener As TcpListener
    Private ReadOnly _Messages As New List(Of ReceivedMail)

    Public Sub New(port As Integer)
      _Listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    ''' <summary>The messages received so far, oldest first.</summary>
    Public ReadOnly Property Messages As ReceivedMail()
      Get
        SyncLock _Messages
          Return _Messages.ToArray()
        End SyncLock
      End Get
    End Property

    Public Sub Start()
      _Listener.Start()
      Dim worker As New Thread(AddressOf Accept) With {.IsBackground = True}
      worker.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
      _Listener.Stop()
    End Sub

    Private Sub Accept()
      While True
        Dim client As TcpClient
        Try
          client = _Listener.AcceptTcpClient()
        Catch ex As Exception
          Return
        End Try
        Dim session As New Thread(Sub() Converse(client)) With {.IsBackground = True}
        session.Start()
      End While
    End Sub

    Private Sub Converse(client As TcpClient)
      Using client
        Dim stream As NetworkStream = client.GetStream()
        Dim reader As New IO.StreamReader(stream, Encoding.ASCII)
        Dim writer As New IO.StreamWriter(stream, Encoding.ASCII) With {.AutoFlush = True, .NewLine = vbCrLf}
        Dim greeted As Boolean
        Dim mail As ReceivedMail = Nothing
        writer.WriteLine("220 localhost SMTP stand-in ready")
        Do
          Dim line As String = reader.ReadLine()
          If line Is Nothing Then Return
          Dim verb As String = line.Split(" "c)(0).ToUpperInvariant()
          Select Case verb
            Case "HELO", "EHLO"
              greeted = True
              mail = Nothing
              writer.WriteLine("250 localhost")
            Case "MAIL"
              If Not greeted Then
                writer.WriteLine("503 Send HELO or EHLO first")
              Else
                mail = New ReceivedMail With {.From = Address(line)}
                writer.WriteLine("250 OK")
              End If
            Case "RCPT"
              If mail Is Nothing Then
                writer.WriteLine("503 Send MAIL first")
              Else
                mail.Recipients.Add(Address(line))
                writer.WriteLine("250 OK")
              End If
            Case "DATA"
              If mail Is Nothing OrElse mail.Recipients.Count = 0 Then
                writer.WriteLine("503 Send RCPT first")
              Else
                writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                Dim data As New StringBuilder
                Do
                  line = reader.ReadLine()
                  If line Is Nothing Then Return
                  If line = "." Then Exit Do
                  ' A leading dot was doubled by the sender (transparency).
                  If line.StartsWith("..") Then line = line.Substring(1)
                  data.Append(line).Append(vbCrLf)
                Loop
                mail.Data = data.ToString()
                SyncLock _Messages
                  _Messages.Add(mail)
                End SyncLock
                mail = Nothing
                writer.WriteLine("250 OK")
              End If
            Case "RSET"
              mail = Nothing
              writer.WriteLine("250 OK")
            Case "NOOP"
              writer.WriteLine("250 OK")
            Case "QUIT"
              writer.WriteLine("221 Bye")
              Return
            Case Else
              writer.WriteLine("502 Command not implemented")
          End Select
        Loop
      End Using
    End Sub

    ''' <summary>The address between angle brackets of "MAIL FROM:&lt;a@b&gt;" or "RCPT TO:&lt;a@b&gt;".</summary>
    Private Shared Function Address(line As String) As String
      Dim start As Integer = line.IndexOf("<"c)
      Dim finish As Integer = line.IndexOf(">"c, Math.Max(start, 0))
      If start < 0 OrElse finish < 0 Then Return line.Substring(line.IndexOf(":"c) + 1).Trim()
      Return line.Substring(start + 1, finish - start - 1)
    End Function
  End Class
End Namespace
