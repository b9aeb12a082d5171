Namespace API.Core
  ''' <summary>
  ''' Name of the stored field a property reads and writes.
  ''' </summary>
  Public Class CoreFieldAttribute
    Inherits Attribute

    Public Sub New(ByVal FieldName As String)
      Me.FieldName = FieldName
    End Sub

    Public ReadOnly Property FieldName As String
  End Class
End Namespace
