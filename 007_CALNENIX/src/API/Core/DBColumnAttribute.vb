Namespace API.Core
  ''' <summary>
  ''' Database column a property maps to.
  ''' </summary>
  Public Class DBColumnAttribute
    Inherits Attribute

    Public Sub New(ByVal ColumnName As String)
      Me.ColumnName = ColumnName
    End Sub

    Public ReadOnly Property ColumnName As String
  End Class
End Namespace
