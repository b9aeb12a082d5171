Namespace API.Core
  ''' <summary>
  ''' Marks a property left out when the object checks itself for changes.
  ''' </summary>
  Public Class IgnoreChangeCheckingAttribute
    Inherits Attribute
  End Class
End Namespace
