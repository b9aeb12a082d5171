Namespace API.Core
  ''' <summary>
  ''' View that holds the valid values of a property: area, object and view name.
  ''' </summary>
  Public Class ValidationTableViewAttribute
    Inherits Attribute

    Public Sub New(ByVal AreaName As String, ByVal ObjectName As String, ByVal ViewName As String)
      Me.AreaName = AreaName
      Me.ObjectName = ObjectName
      Me.ViewName = ViewName
    End Sub

    Public ReadOnly Property AreaName As String
    Public ReadOnly Property ObjectName As String
    Public ReadOnly Property ViewName As String
  End Class
End Namespace
