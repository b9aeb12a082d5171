Namespace Global.Milerel.DataServices.Common.Exceptions

  ''' <summary>
  ''' The entity has no property of the given name.
  ''' </summary>
  <Serializable()>
  Public Class InvalidFilterParameterException
    Inherits ApplicationException

    Public Sub New(ByVal PropertyName As String)
      MyBase.New(String.Format("There is no property named {0}.", PropertyName))
    End Sub
  End Class

End Namespace
