Namespace API.Core
  ''' <summary>
  ''' Whether a property is read when the row is read.
  ''' </summary>
  Public Class ReadTimeAttribute
    Inherits Attribute

    Public Sub New(ByVal Value As Boolean)
      Me.Value = Value
    End Sub

    Public ReadOnly Property Value As Boolean
  End Class
End Namespace
