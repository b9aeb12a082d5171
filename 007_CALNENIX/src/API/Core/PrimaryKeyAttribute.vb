Namespace API.Core
  ''' <summary>
  ''' Marks a key property with its position in the primary key.
  ''' </summary>
  Public Class PrimaryKeyAttribute
    Inherits Attribute

    Public Sub New(ByVal Position As Integer)
      Me.Position = Position
    End Sub

    Public ReadOnly Property Position As Integer
  End Class
End Namespace
