Namespace API.Core
  ''' <summary>
  ''' Position of a property in the sort order of a bound list.
  ''' </summary>
  Public Class BindingSortPositionAttribute
    Inherits Attribute

    Public Sub New(ByVal Position As Integer)
      Me.Position = Position
    End Sub

    Public ReadOnly Property Position As Integer
  End Class
End Namespace
