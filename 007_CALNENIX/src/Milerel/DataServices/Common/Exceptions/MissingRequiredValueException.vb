Namespace Global.Milerel.DataServices.Common.Exceptions

  ''' <summary>
  ''' A required property of an entity was given no value.
  ''' </summary>
  <Serializable()>
  Public Class MissingRequiredValueException
    Inherits ApplicationException

    Public Sub New(ByVal Message As String)
      MyBase.New(Message)
    End Sub
  End Class

End Namespace
