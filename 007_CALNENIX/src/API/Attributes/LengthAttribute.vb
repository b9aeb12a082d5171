Namespace API.Attributes
  ''' <summary>
  ''' Whether the length of a property's value is fixed (read-only).
  ''' </summary>
  Public Class LengthAttribute
    Inherits Attribute

    Public Property [ReadOnly] As Boolean
  End Class
End Namespace
