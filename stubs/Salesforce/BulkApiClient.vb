' Stand-in for the Salesforce connector library's client (SFBulkAPIConnector), which can't be had.
' It speaks Salesforce's public REST API itself: OAuth password sign-in, then describe.
Imports System.Net
Imports System.Web
Imports SFBulkAPIConnector.BulkAPIConnector
Imports SFBulkAPIConnector.Helper

Namespace SFBulkAPIConnector.Connection
  ''' <summary>
  ''' Signs in at the host the parameters name (POST /services/oauth2/token, grant_type password,
  ''' the password followed by the security token) and calls the org's REST data service. The
  ''' second argument names the parameter that holds that service's URL (e.g. "BULKAPIURL" for
  ''' BulkApiUrl); when it is empty, the signed-in instance's /services/data/v&lt;Version&gt; serves.
  ''' Answers are read as XML.
  ''' </summary>
  Public Class BulkApiClient
    Private ReadOnly _Parameters As ConnectionParameter
    Private ReadOnly _ApiUrl As String
    Private _AccessToken As String
    Private _InstanceUrl As String

    Public Sub New(parameters As ConnectionParameter, apiUrlParameterName As String)
      _Parameters = parameters
      _ApiUrl = CStr(GetType(ConnectionParameter).GetProperty(apiUrlParameterName, Reflection.BindingFlags.IgnoreCase Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(parameters))
    End Sub

    ''' <summary>The object's fields as the org describes them (GET sobjects/&lt;name&gt;/describe).</summary>
    Public Function describeSObject(objectName As String) As DescribeSObjectResult
      Dim answer As XElement = Request(DataServiceUrl() & "/sobjects/" & Uri.EscapeDataString(objectName) & "/describe", Nothing)
      Return New DescribeSObjectResult With {
        .name = CStr(answer.Element("name")),
        .label = CStr(answer.Element("label")),
        .fields = answer.Elements("fields").Select(Function(f) New Field With {
          .name = CStr(f.Element("name")), .label = CStr(f.Element("label")),
          .type = ParseType(CStr(f.Element("type"))), .length = If(CType(f.Element("length"), Integer?), 0)}).ToArray()}
    End Function

    ''' <summary>The fieldType of a Salesforce type name; names not listed are anyType.</summary>
    Private Shared Function ParseType(typeName As String) As fieldType
      Dim value As fieldType
      Return If([Enum].TryParse(typeName, True, value), value, fieldType.anyType)
    End Function

    ''' <summary>Signs in once, then the data service's URL.</summary>
    Private Function DataServiceUrl() As String
      If _AccessToken Is Nothing Then
        Dim host As String = If(String.Equals(_Parameters.Environment, "SANDBOX", StringComparison.OrdinalIgnoreCase), _Parameters.HostUrlSandbox, _Parameters.HostUrlProduction)
        Dim form As String = "grant_type=password&client_id=" & HttpUtility.UrlEncode(_Parameters.ConsumerKey) &
          "&client_secret=" & HttpUtility.UrlEncode(_Parameters.ConsumerSecret) & "&username=" & HttpUtility.UrlEncode(_Parameters.Username) &
          "&password=" & HttpUtility.UrlEncode(_Parameters.Password & _Parameters.SecurityToken)
        Dim answer As XElement = Request(host.TrimEnd("/"c) & "/services/oauth2/token", form)
        _AccessToken = CStr(answer.Element("access_token"))
        _InstanceUrl = CStr(answer.Element("instance_url")).TrimEnd("/"c)
      End If
      If String.IsNullOrEmpty(_ApiUrl) Then Return _InstanceUrl & "/services/data/v" & _Parameters.Version
      Return _ApiUrl.TrimEnd("/"c)
    End Function

    ''' <summary>GET, or POST of the form when one is given; a failure status throws WebException.</summary>
    Private Function Request(url As String, form As String) As XElement
      Using client As New WebClient
        client.Headers(HttpRequestHeader.Accept) = "application/xml"
        If _AccessToken IsNot Nothing Then client.Headers(HttpRequestHeader.Authorization) = "Bearer " & _AccessToken
        If form Is Nothing Then Return XElement.Parse(client.DownloadString(url))
        client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
        Return XElement.Parse(client.UploadString(url, form))
      End Using
    End Function
  End Class
End Namespace
