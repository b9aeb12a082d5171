Namespace ThirdPartyInterfaces
  ''' <summary>
  ''' Posts requests to the methods of the remote data service.
  ''' </summary>
  Public NotInheritable Class SvcClient
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Posts the XML to the method at ServiceUrl/MethodName under the user's credentials and
    ''' returns the response body.
    ''' </summary>
    Public Shared Function DoPost(ServiceUrl As String, UserId As String, Password As String, MethodName As String, XmlRequest As String) As String
      Using Client As New System.Net.WebClient()
        Client.Credentials = New System.Net.NetworkCredential(UserId, Password)
        Client.Headers(System.Net.HttpRequestHeader.ContentType) = "application/xml"
        Return Client.UploadString(ServiceUrl.TrimEnd("/"c) & "/" & MethodName, XmlRequest)
      End Using
    End Function
  End Class
End Namespace
