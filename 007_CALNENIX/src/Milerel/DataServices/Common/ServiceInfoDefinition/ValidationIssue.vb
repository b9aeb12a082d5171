Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' A validation issue (by class name) and the response given to it when an entity is saved.
  ''' </summary>
  <Serializable()>
  Public Class ValidationIssue
    Public Property Name As String
    Public Property DefaultResponse As String
  End Class

End Namespace
