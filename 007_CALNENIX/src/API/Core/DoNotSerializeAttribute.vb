Namespace API.Core
  ''' <summary>
  ''' Marks a property left out of serialization.
  ''' </summary>
  Public Class DoNotSerializeAttribute
    Inherits Attribute
  End Class
End Namespace
