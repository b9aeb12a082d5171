Imports System.Collections.Specialized
Imports System.Net
Imports System.Web

Namespace Server.ResourceStorage
  ''' <summary>
  ''' Talks to an outside service over HTTP: posts form-encoded fields and reads the form-encoded
  ''' fields it answers (a key may repeat for a list).
  ''' </summary>
  Friend NotInheritable Class FormPost
    Private Sub New()
    End Sub

    ''' <summary>
    ''' http://host[:port]/path; the service (named in messages) must have a host configured.
    ''' </summary>
    Friend Shared Function Address(service As String, host As String, port As String, path As String) As String
      If String.IsNullOrEmpty(host) Then Throw New InvalidOperationException("No host is configured for the " & service & ".")
      Return "http://" & host & If(String.IsNullOrEmpty(port), "", ":" & port) & path
    End Function

    ''' <summary>
    ''' The service's answer; a WebException when it cannot be reached or answers an error.
    ''' </summary>
    Friend Shared Function Send(url As String, fields As NameValueCollection) As NameValueCollection
      Using client As New WebClient()
        Return HttpUtility.ParseQueryString(Text.Encoding.UTF8.GetString(client.UploadValues(url, "POST", fields)))
      End Using
    End Function

    ''' <summary>The body of a GET of the URL.</summary>
    Friend Shared Function Fetch(url As String) As Byte()
      Using client As New WebClient()
        Return client.DownloadData(url)
      End Using
    End Function
  End Class
End Namespace
