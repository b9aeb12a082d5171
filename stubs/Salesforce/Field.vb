' Stand-in for the Salesforce connector library's field description (SFBulkAPIConnector); see
' Connection.BulkApiClient.
Namespace SFBulkAPIConnector.BulkAPIConnector
  ''' <summary>A field of a described object: API name, label, Salesforce type and text length.</summary>
  <Serializable()>
  Public Class Field
    Public Property name As String
    Public Property label As String
    Public Property type As fieldType
    Public Property length As Integer
  End Class
End Namespace
