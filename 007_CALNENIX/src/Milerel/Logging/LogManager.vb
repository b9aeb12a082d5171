Namespace Global.Milerel.Logging

  ''' <summary>
  ''' Hands out one Logger per name.
  ''' </summary>
  Public NotInheritable Class LogManager

    Private Shared ReadOnly _Loggers As New Concurrent.ConcurrentDictionary(Of String, Logger)

    Private Sub New()
    End Sub

    Public Shared Function GetLogger(ByVal Name As String) As Logger
      Return _Loggers.GetOrAdd(Name, Function(n) New Logger(n))
    End Function

    ''' <summary>
    ''' The logger named after the full name of the calling method's class.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Shared Function GetCurrentClassLogger() As Logger
      Return GetLogger(New StackFrame(1, False).GetMethod().DeclaringType.FullName)
    End Function

  End Class

End Namespace
