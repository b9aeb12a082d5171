Namespace API.Utils
  ''' <summary>
  ''' Group heading under which a property is shown.
  ''' </summary>
  Public Class LocalHeadingAttribute
    Inherits Attribute

    Public Sub New(ByVal Group As GroupId)
      Me.Group = Group
    End Sub

    Public ReadOnly Property Group As GroupId
  End Class
End Namespace
