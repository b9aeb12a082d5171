Namespace API.Core
  ''' <summary>
  ''' A property that reaches a related object: its name and the class that holds the related rows.
  ''' </summary>
  Public Class CoreReverseJoinAttribute
    Inherits Attribute

    Public Sub New(ByVal PropertyName As String, ByVal ObjectType As System.Type)
      Me.PropertyName = PropertyName
      Me.ObjectType = ObjectType
    End Sub

    Public ReadOnly Property PropertyName As String
    Public ReadOnly Property ObjectType As System.Type
  End Class
End Namespace
