Namespace API
  ''' <summary>
  ''' Marks a property whose setter carries out an action on the object.
  ''' </summary>
  Public Class MethodExecuteAttribute
    Inherits Attribute
  End Class
End Namespace
