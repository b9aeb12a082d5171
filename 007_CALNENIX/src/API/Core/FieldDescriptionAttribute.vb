Namespace API.Core
  ''' <summary>
  ''' Description of a business-object field.
  ''' </summary>
  Public Class FieldDescriptionAttribute
    Inherits System.ComponentModel.DescriptionAttribute

    Public Sub New(ByVal Description As String)
      MyBase.New(Description)
    End Sub
  End Class
End Namespace
