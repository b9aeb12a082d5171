' Contract for one activity recorded against a task, holding its type, date, descriptions and
' read-only audit fields. FundRaisingEventTaskId is a writable id, while ParentTask is a getter
' returning the task object.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTaskActivity classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTaskActivity
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventTaskActivityId() As Long
    Property FundRaisingEventTaskId() As Long
    ''' <summary>
    ''' The activity type is exposed both as an ICode and as a String, and both forms are writable.
    ''' </summary>
    Property ActivityTypeCode() As CALNENIX.API.Core.ICode
    Property ActivityTypeCodeString() As String
    Property ActivityDate() As Date
    Property ShortDescription() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ParentTask() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask
  End Interface
End Namespace
