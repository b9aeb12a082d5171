Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' One named value of a returned row.
  ''' </summary>
  <Serializable()>
  Public Class APIReturnValue
    Public Property Name As String
    Public Property Value As Object

    Public Sub New()
    End Sub

    Public Sub New(ByVal Name As String, ByVal Value As Object)
      Me.Name = Name
      Me.Value = Value
    End Sub
  End Class

End Namespace
