Namespace Global.Milerel.DataServices.Common.Exceptions

  ''' <summary>
  ''' The entity cannot be saved: missing, read-only or cached.
  ''' </summary>
  <Serializable()>
  Public Class InvalidEntityForSaveOperationException
    Inherits ApplicationException

    Public Sub New(ByVal Message As String)
      MyBase.New(Message)
    End Sub
  End Class

End Namespace
