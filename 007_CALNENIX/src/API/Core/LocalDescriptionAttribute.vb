Namespace API.Core
  ''' <summary>
  ''' Description of a property, as the program shows it.
  ''' </summary>
  Public Class LocalDescriptionAttribute
    Inherits System.ComponentModel.DescriptionAttribute

    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub
  End Class
End Namespace
