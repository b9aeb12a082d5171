Namespace Interfaces
  ''' <summary>
  ''' Watches the SQL that Global sends: one SQLEvent per statement, framed by begin and complete
  ''' events for a single statement or a batch. ShouldTrap picks the statements that stop in the
  ''' debugger while TrappingEnabled is set.
  ''' </summary>
  Public Interface ISQLAuditor
    ReadOnly Property TrappingEnabled As Boolean
    Function ShouldTrap(SQL As String) As Boolean
    Sub SQLEvent(DatabaseName As String, Login As String, SQL As String)
    Sub SQLEventBegin(StartTime As DateTime)
    Sub SQLEventComplete(StartTime As DateTime, CompleteTime As DateTime)
    Sub SQLBatchEventBegin(StartTime As DateTime, RequestCount As Integer)
    Sub SQLBatchEventComplete(StartTime As DateTime, CompleteTime As DateTime)
  End Interface
End Namespace
