Namespace API.Core
  ''' <summary>
  ''' Whether a bound view shows the property.
  ''' </summary>
  Public Class BindingBrowsableAttribute
    Inherits Attribute

    Public Sub New(ByVal Browsable As Boolean)
      Me.Browsable = Browsable
    End Sub

    Public ReadOnly Property Browsable As Boolean
  End Class
End Namespace
