Namespace API.Core
  ''' <summary>
  ''' Caption of a property.
  ''' </summary>
  Public Class CaptionAttribute
    Inherits Attribute

    Public Sub New(ByVal Caption As String)
      Me.Caption = Caption
    End Sub

    Public ReadOnly Property Caption As String
  End Class
End Namespace
