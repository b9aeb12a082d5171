Imports System.Text

Namespace Diagnostics

  ''' <summary>
  ''' Diagnostics output of the program, written to System.Diagnostics.Trace.
  ''' </summary>
  Public NotInheritable Class DiagnosticsServices

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Appends the type and message of the exception and of each inner exception, outermost first,
    ''' one per line, followed by the outermost stack trace.
    ''' </summary>
    Public Shared Sub UnwrapExceptionStack(ByVal Ex As Exception, ByVal Text As StringBuilder)
      Dim Current As Exception = Ex
      While Current IsNot Nothing
        Text.AppendLine(String.Format("{0}: {1}", Current.GetType().FullName, Current.Message))
        Current = Current.InnerException
      End While
      If Ex IsNot Nothing AndAlso Ex.StackTrace IsNot Nothing Then Text.AppendLine(Ex.StackTrace)
    End Sub

    ''' <summary>
    ''' Warnings and errors, each line tagged with its category.
    ''' </summary>
    Public NotInheritable Class DiagnosticsLogging

      Private Sub New()
      End Sub

      Public Shared Sub Warn(ByVal Category As DiagnosticsEventCategory, ByVal Message As String, ByVal ParamArray Args() As Object)
        System.Diagnostics.Trace.TraceWarning("[{0}] {1}", Category, Format(Message, Args))
      End Sub

      ''' <summary>
      ''' Message may be Nothing; the exception is written with its inner exceptions.
      ''' </summary>
      Public Shared Sub [Error](ByVal Category As DiagnosticsEventCategory, ByVal Ex As Exception, ByVal Message As String, ByVal ParamArray Args() As Object)
        Dim Text As New StringBuilder()
        If Not String.IsNullOrEmpty(Message) Then Text.AppendLine(Format(Message, Args))
        UnwrapExceptionStack(Ex, Text)
        System.Diagnostics.Trace.TraceError("[{0}] {1}", Category, Text.ToString())
      End Sub

      Private Shared Function Format(ByVal Message As String, ByVal Args() As Object) As String
        If Args Is Nothing OrElse Args.Length = 0 Then Return Message
        Return String.Format(Message, Args)
      End Function

    End Class

  End Class

End Namespace
