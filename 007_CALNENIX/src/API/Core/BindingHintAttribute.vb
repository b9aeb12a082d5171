Namespace API.Core
  ''' <summary>
  ''' Binding hint of a property (JSON, e.g. the list that supplies its choices).
  ''' </summary>
  Public Class BindingHintAttribute
    Inherits Attribute

    Public Sub New(ByVal Hint As String)
      Me.Hint = Hint
    End Sub

    Public ReadOnly Property Hint As String
  End Class
End Namespace
