Namespace API.Core
  ''' <summary>
  ''' Help text (HTML) of a property.
  ''' </summary>
  Public Class HelpDescriptionAttribute
    Inherits Attribute

    Public Sub New(ByVal Text As String)
      Me.Text = Text
    End Sub

    Public ReadOnly Property Text As String
  End Class
End Namespace
