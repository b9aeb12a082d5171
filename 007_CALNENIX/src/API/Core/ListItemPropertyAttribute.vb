Namespace API.Core
  ''' <summary>
  ''' Code property a string property stands for, and the member that lists its choices.
  ''' </summary>
  Public Class ListItemPropertyAttribute
    Inherits Attribute

    Public Sub New(ByVal PropertyName As String, ByVal ListName As String)
      Me.PropertyName = PropertyName
      Me.ListName = ListName
    End Sub

    Public ReadOnly Property PropertyName As String
    Public ReadOnly Property ListName As String
  End Class
End Namespace
