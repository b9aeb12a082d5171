Namespace API.Core
  ''' <summary>
  ''' Caption of a property in a bound view.
  ''' </summary>
  Public Class BindingCaptionAttribute
    Inherits Attribute

    Public Sub New(ByVal Caption As String)
      Me.Caption = Caption
    End Sub

    Public ReadOnly Property Caption As String
  End Class
End Namespace
