Namespace API.Attributes
  ''' <summary>
  ''' Key, required flag and position of a property's column.
  ''' </summary>
  Public Class ColumnAttribute
    Inherits Attribute

    Public Property IsKey As Boolean
    Public Property IsRequired As Boolean
    Public Property Sequence As Integer
  End Class
End Namespace
