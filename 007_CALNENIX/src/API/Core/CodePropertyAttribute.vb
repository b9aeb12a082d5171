Namespace API.Core
  ''' <summary>
  ''' Code property that a string property stands for.
  ''' </summary>
  Public Class CodePropertyAttribute
    Inherits Attribute

    Public Sub New(ByVal PropertyName As String)
      Me.PropertyName = PropertyName
    End Sub

    Public ReadOnly Property PropertyName As String
  End Class
End Namespace
