Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' One named value of a returned row.
  ''' </summary>
  <Serializable()>
  Public Class APIReturnValue
    Public Property PropertyName As String
    Public Property PropertyValue As Object

    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String, ByVal Value As Object)
      Me.PropertyName = Name
      Me.PropertyValue = Value
    End Sub
  End Class

End Namespace
