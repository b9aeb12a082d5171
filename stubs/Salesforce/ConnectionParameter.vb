' Stand-in for the Salesforce connector library's connection settings (SFBulkAPIConnector), which
' can't be had; see BulkApiClient.
Namespace SFBulkAPIConnector.Helper
  ''' <summary>
  ''' What a client needs to sign in to a Salesforce org (OAuth password flow) and reach its APIs.
  ''' Environment "SANDBOX" signs in at HostUrlSandbox, anything else at HostUrlProduction.
  ''' </summary>
  <Serializable()>
  Public Class ConnectionParameter
    Public Property Username As String
    Public Property Password As String
    Public Property ConsumerKey As String
    Public Property ConsumerSecret As String
    Public Property SecurityToken As String
    Public Property Environment As String
    Public Property Version As String
    Public Property HostUrlProduction As String
    Public Property HostUrlSandbox As String
    Public Property BulkApiUrl As String
  End Class
End Namespace
