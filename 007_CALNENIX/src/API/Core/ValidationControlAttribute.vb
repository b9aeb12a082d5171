Namespace API.Core
  ''' <summary>
  ''' Property whose control shows the validation of this property.
  ''' </summary>
  Public Class ValidationControlAttribute
    Inherits Attribute

    Public Sub New(ByVal PropertyName As String)
      Me.PropertyName = PropertyName
    End Sub

    Public ReadOnly Property PropertyName As String
  End Class
End Namespace
