Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' Description of a data model: its entities, the associations between them and the validation
  ''' issues answered at service level. Read from the model assembly by
  ''' Helpers.SerializationUtils.GetServiceInformation.
  ''' </summary>
  <Serializable()>
  Public Class ServiceInformation
    Public Property Entities As New List(Of Entity)
    Public Property Associations As New List(Of Association)
    Public Property ValidationIssues As New List(Of ValidationIssue)
  End Class

End Namespace
