Namespace API

  ''' <summary>
  ''' Trace lines the business rules write while they work (e.g. the steps of a cancellation).
  ''' </summary>
  Public NotInheritable Class Helper

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Writes Message to the "CALNENIX.API" logger at trace level.
    ''' </summary>
    Public Shared Sub LogMessage(ByVal Message As String)
      Global.Milerel.Logging.LogManager.GetLogger("CALNENIX.API").Trace(Message)
    End Sub

  End Class

End Namespace
