Imports System.Net
Imports Xunit
Imports <xmlns:ws="http://tempuri.org/">

Namespace Web
  ''' <summary>
  ''' The authentication web service as ASP.NET serves it from web/ (lighttpd with Mono's FastCGI
  ''' server, as README.md runs it), called over HTTP POST on the CI database.
  ''' </summary>
  Public Class WebServiceTests
    <Fact>
    Public Sub AuthorizesTheAdministratorAndGrantsItTheWebService()
      Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
      probe.Start()
      Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
      probe.Stop()
      Dim info As New ProcessStartInfo("lighttpd", "-D -f web/lighttpd.conf") With {
        .WorkingDirectory = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..")),
        .UseShellExecute = False}
      info.EnvironmentVariables("CALNENIX_WEB_PORT") = port.ToString()
      Using server As Process = Process.Start(info)
        Try
          Dim url As String = "http://127.0.0.1:" & port & "/WebserviceAuthentication.asmx/"
          Assert.Equal("true", CallService(url & "AuthorizeUser", "ADMIN", "calnenix").<ws:Success>.Value)
          Dim wrong As XElement = CallService(url & "AuthorizeUser", "ADMIN", "wrong")
          Assert.Equal("false", wrong.<ws:Success>.Value)
          Assert.Equal("Invalid Password", wrong.<ws:ErrorMessage>.Value.Trim())

          Assert.Equal("true", CallService(url & "GetAccessPoints", "ADMIN", "calnenix").<ws:Success>.Value)
          Dim nobody As XElement = CallService(url & "GetAccessPoints", "NOBODY", "calnenix")
          Assert.Equal("false", nobody.<ws:Success>.Value)
          Assert.Equal("You do not have permissions to access this Webservice", nobody.<ws:ErrorMessage>.Value)
        Finally
          Process.Start("kill", "-TERM " & server.Id).WaitForExit()
          server.WaitForExit(10000)
        End Try
      End Using
    End Sub

    ''' <summary>
    ''' Posts the form of a call in the administrator's organization unit and reads the result,
    ''' retrying while the server does not listen yet.
    ''' </summary>
    Private Shared Function CallService(url As String, userId As String, password As String) As XElement
      Dim form As New Specialized.NameValueCollection From {{"LoginUserId", userId}, {"Password", password}, {"OrgID", "CALNENIX"}, {"OrgUnitID", "CALNENIX"}}
      For attempt As Integer = 1 To 60
        Try
          Using client As New WebClient()
            Return XElement.Parse(Text.Encoding.UTF8.GetString(client.UploadValues(url, form)))
          End Using
        Catch ex As WebException When ex.Status = WebExceptionStatus.ConnectFailure
          Threading.Thread.Sleep(500)
        End Try
      Next
      Throw New TimeoutException(url)
    End Function
  End Class
End Namespace
