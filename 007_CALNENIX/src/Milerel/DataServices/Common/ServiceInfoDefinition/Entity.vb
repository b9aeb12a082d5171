Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' An entity of the data model and the business object collection (APINameSpace.APIObjectName)
  ''' it maps to. MapPath is the dotted path from the root object to the entity.
  ''' </summary>
  <Serializable()>
  Public Class Entity
    Public Property Name As String
    Public Property MapPath As String
    Public Property APIObjectName As String
    Public Property APINameSpace As String
    Public Property EntityType As EntityTypeEnum
    Public Property FetchFromCache As Boolean
    Public Property Properties As New List(Of [Property])
    Public Property PrimaryKeys As New List(Of AssociatedProperty)
    Public Property ValidationIssues As New List(Of ValidationIssue)

    ''' <summary>
    ''' The associations of Information that start or end at this entity.
    ''' </summary>
    Public Function AssociationRefs(ByVal Information As ServiceInformation) As IEnumerable(Of Association)
      Return Information.Associations.Where(Function(a) String.Equals(a.FromEntity, Name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(a.ToEntity, Name, StringComparison.OrdinalIgnoreCase))
    End Function
  End Class

End Namespace
