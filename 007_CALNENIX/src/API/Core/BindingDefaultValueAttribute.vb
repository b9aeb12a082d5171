Namespace API.Core
  ''' <summary>
  ''' Value a bound view puts in a property of a new row.
  ''' </summary>
  Public Class BindingDefaultValueAttribute
    Inherits Attribute

    Public Sub New(ByVal Value As Object)
      Me.Value = Value
    End Sub

    Public ReadOnly Property Value As Object
  End Class
End Namespace
