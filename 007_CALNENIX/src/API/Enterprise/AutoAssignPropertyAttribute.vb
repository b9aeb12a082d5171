Namespace API.Enterprise
  ''' <summary>
  ''' Marks a property whose value is assigned automatically.
  ''' </summary>
  Public Class AutoAssignPropertyAttribute
    Inherits Attribute
  End Class
End Namespace
