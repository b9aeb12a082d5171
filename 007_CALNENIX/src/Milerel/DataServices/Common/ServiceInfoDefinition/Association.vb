Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' A link between two entities. MapPath is "Principal.Dependent[.Name]"; its last segment names
  ''' the association on the business object.
  ''' </summary>
  <Serializable()>
  Public Class Association
    Public Property Name As String
    Public Property FromEntity As String
    Public Property ToEntity As String
    Public Property MapPath As String
  End Class

End Namespace
