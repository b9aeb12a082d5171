Namespace API.Core
  ''' <summary>
  ''' Marks a property whose value the system keeps, not the user.
  ''' </summary>
  Public Class SystemPropertyAttribute
    Inherits Attribute
  End Class
End Namespace
