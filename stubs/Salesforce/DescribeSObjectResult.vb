' Stand-in for the Salesforce connector library's describe result (SFBulkAPIConnector); see
' Connection.BulkApiClient.
Namespace SFBulkAPIConnector.BulkAPIConnector
  ''' <summary>An object's name, label and fields as the org describes them.</summary>
  <Serializable()>
  Public Class DescribeSObjectResult
    Public Property name As String
    Public Property label As String
    Public Property fields As Field()
  End Class
End Namespace
