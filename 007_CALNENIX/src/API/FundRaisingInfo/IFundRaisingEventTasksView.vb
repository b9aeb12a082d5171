' Read-only summary row that joins an event, a sub-event and a task, with the task's name,
' completion flag and assigned customer id pair. No member can be set through this interface.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTasksView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTasksView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property EventId() As Long
    ReadOnly Property SubEventId() As Long
    ReadOnly Property TaskId() As Long
    ReadOnly Property EventName() As String
    ReadOnly Property TaskName() As String
    ReadOnly Property CompletedFlag() As Boolean
    ReadOnly Property AssignedMasterCustomerId() As String
    ReadOnly Property AssignedSubCustomerId() As Integer
  End Interface
End Namespace
