Namespace API.Core
  ''' <summary>
  ''' Object, caption and code type whose values a code property looks up.
  ''' </summary>
  Public Class ItemLookupPropertyAttribute
    Inherits Attribute

    Public Sub New(ByVal ObjectName As String, ByVal Caption As String, ByVal CodeName As String)
      Me.ObjectName = ObjectName
      Me.Caption = Caption
      Me.CodeName = CodeName
    End Sub

    Public ReadOnly Property ObjectName As String
    Public ReadOnly Property Caption As String
    Public ReadOnly Property CodeName As String
  End Class
End Namespace
