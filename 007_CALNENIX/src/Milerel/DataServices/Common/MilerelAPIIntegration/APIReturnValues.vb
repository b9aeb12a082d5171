Namespace Global.Milerel.DataServices.Common.MilerelAPIIntegration

  ''' <summary>
  ''' The values of one returned row.
  ''' </summary>
  <Serializable()>
  Public Class APIReturnValues
    Inherits List(Of APIReturnValue)
  End Class

End Namespace
