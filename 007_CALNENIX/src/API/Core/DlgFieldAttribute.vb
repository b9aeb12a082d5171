Namespace API.Core
  ''' <summary>
  ''' Column header and index of a property in a selection dialog.
  ''' </summary>
  Public Class DlgFieldAttribute
    Inherits Attribute

    Public Property HeaderText As String
    Public Property Index As Integer
  End Class
End Namespace
