Namespace API
  ''' <summary>
  ''' Marks a property whose value is kept by an outside system.
  ''' </summary>
  Public Class Externally_ManagedAttribute
    Inherits Attribute
  End Class
End Namespace
