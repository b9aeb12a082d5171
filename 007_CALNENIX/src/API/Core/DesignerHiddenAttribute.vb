Namespace API.Core
  ''' <summary>
  ''' Marks a property that designers do not show.
  ''' </summary>
  Public Class DesignerHiddenAttribute
    Inherits Attribute
  End Class
End Namespace
