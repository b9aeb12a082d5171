Namespace API.Core
  ''' <summary>
  ''' Place of a property when properties are listed in order.
  ''' </summary>
  Public Class PropertySortAttribute
    Inherits Attribute

    Public Sub New(ByVal Position As Double)
      Me.Position = Position
    End Sub

    Public ReadOnly Property Position As Double
  End Class
End Namespace
