Namespace Global.Milerel.DataServices.Common.ServiceInfoDefinition

  ''' <summary>
  ''' A property of an entity: Name on the entity class, PropertyName as filters and result columns
  ''' name it (Name when not given), and the business object property it maps to (APIObjectName,
  ''' APIPropertyName, MapPath).
  ''' </summary>
  <Serializable()>
  Public Class [Property]
    Private _PropertyName As String

    Public Property Name As String
    Public Property MapPath As String
    Public Property APIObjectName As String
    Public Property APIPropertyName As String
    Public Property IsRequired As Boolean

    Public Property PropertyName As String
      Get
        Return If(String.IsNullOrEmpty(_PropertyName), Name, _PropertyName)
      End Get
      Set(ByVal Value As String)
        _PropertyName = Value
      End Set
    End Property
  End Class

End Namespace
