Namespace API.Core
  ''' <summary>
  ''' Kind, read-only flag, default, importance, display name and size of a property.
  ''' </summary>
  Public Class PropertyDescriptionAttribute
    Inherits Attribute

    Public Sub New(ByVal PropertyType As PropertyType, ByVal IsReadOnly As Boolean)
      Me.PropertyType = PropertyType
      Me.IsReadOnly = IsReadOnly
    End Sub

    Public ReadOnly Property PropertyType As PropertyType
    Public ReadOnly Property IsReadOnly As Boolean
    Public Property DefaultValue As String
    Public Property DisplayImportance As PropertyDisplayImportance
    Public Property DisplayName As String
    Public Property Size As Integer
  End Class
End Namespace
