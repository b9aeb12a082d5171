Namespace Interfaces
  ''' <summary>
  ''' One SQL statement sent to the server through Global.GetData or Global.SaveData. Its result
  ''' table takes the request's Name.
  ''' </summary>
  Public Interface IRequest
    Property Name As String
    ReadOnly Property SQL As String
    ReadOnly Property MetadataTableName As String
    ReadOnly Property DiscardMetadata As Boolean
  End Interface
End Namespace
