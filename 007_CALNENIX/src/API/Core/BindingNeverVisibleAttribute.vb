Namespace API.Core
  ''' <summary>
  ''' Marks a property that no bound view shows.
  ''' </summary>
  Public Class BindingNeverVisibleAttribute
    Inherits Attribute
  End Class
End Namespace
