' Checks a TraceSwitch built once per logger name before every write, then formats the message and
' sends one timestamped line to Trace; LogManager creates instances through the Friend constructor
' and caches them by name.
Namespace Global.Milerel.Logging

  ''' <summary>
  ''' Writes log lines to System.Diagnostics.Trace. The level comes from the trace switch of the
  ''' logger's name in the configuration file (system.diagnostics/switches): Verbose enables
  ''' Trace and Debug, Warning enables Warn, Error enables Error. Without a switch nothing is written.
  ''' </summary>
  Public Class Logger

    Private ReadOnly _Name As String
    Private ReadOnly _Switch As TraceSwitch

    Friend Sub New(ByVal Name As String)
      _Name = Name
      ' The switch looks up the configuration entry with this name, so the logger name must match
      ' the switch name in the file.
      _Switch = New TraceSwitch(Name, Name)
    End Sub

    Public ReadOnly Property IsTraceEnabled() As Boolean
      Get
        ' Trace and Debug share the Verbose level, so they cannot be enabled separately.
        Return _Switch.TraceVerbose
      End Get
    End Property

    Public ReadOnly Property IsDebugEnabled() As Boolean
      Get
        Return _Switch.TraceVerbose
      End Get
    End Property

    Public Sub Trace(ByVal Message As String, ByVal ParamArray Args() As Object)
      If IsTraceEnabled Then Write("TRACE", Message, Args, Nothing)
    End Sub

    Public Sub Debug(ByVal Message As String, ByVal ParamArray Args() As Object)
      If IsDebugEnabled Then Write("DEBUG", Message, Args, Nothing)
    End Sub

    Public Sub DebugException(ByVal Message As String, ByVal Ex As Exception)
      If IsDebugEnabled Then Write("DEBUG", Message, Nothing, Ex)
    End Sub

    Public Sub Warn(ByVal Message As String, ByVal ParamArray Args() As Object)
      If _Switch.TraceWarning Then Write("WARN", Message, Args, Nothing)
    End Sub

    Public Sub WarnException(ByVal Message As String, ByVal Ex As Exception)
      If _Switch.TraceWarning Then Write("WARN", Message, Nothing, Ex)
    End Sub

    Public Sub [Error](Of TException As Exception)(ByVal Message As String, ByVal Ex As TException)
      If _Switch.TraceError Then Write("ERROR", Message, Nothing, Ex)
    End Sub

    Private Sub Write(ByVal Level As String, ByVal Message As String, ByVal Args() As Object, ByVal Ex As Exception)
      ' Args are formatted only when there are some, so a message containing braces is written
      ' verbatim when no args are given; Warn("{0} rows", 5) becomes "5 rows".
      Dim Text As String = If(Args Is Nothing OrElse Args.Length = 0, Message, String.Format(Message, Args))
      If Ex IsNot Nothing Then Text &= Environment.NewLine & Ex.ToString()
      ' Each line holds the local time with milliseconds, then the level, the logger name and the
      ' text.
      System.Diagnostics.Trace.WriteLine(String.Format("{0:yyyy-MM-dd HH:mm:ss.fff} {1} {2}: {3}", DateTime.Now, Level, _Name, Text))
    End Sub

  End Class

End Namespace
