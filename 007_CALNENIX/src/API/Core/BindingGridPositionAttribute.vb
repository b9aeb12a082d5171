Namespace API.Core
  ''' <summary>
  ''' Column position of a property in a bound grid.
  ''' </summary>
  Public Class BindingGridPositionAttribute
    Inherits Attribute

    Public Sub New(ByVal Position As Integer)
      Me.Position = Position
    End Sub

    Public ReadOnly Property Position As Integer
  End Class
End Namespace
