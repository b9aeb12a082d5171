Namespace API.Core
  ''' <summary>
  ''' Whether a bound grid shows the property as a column.
  ''' </summary>
  Public Class BindingGridVisibleAttribute
    Inherits Attribute

    Public Sub New(ByVal Visible As Boolean)
      Me.Visible = Visible
    End Sub

    Public ReadOnly Property Visible As Boolean
  End Class
End Namespace
