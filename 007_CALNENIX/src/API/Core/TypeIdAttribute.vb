Namespace API.Core
  ''' <summary>
  ''' Fixed identifier (a GUID) of a property.
  ''' </summary>
  Public Class TypeIdAttribute
    Inherits Attribute

    Public Sub New(ByVal Id As String)
      Me.Id = Id
    End Sub

    Public ReadOnly Property Id As String
  End Class
End Namespace
