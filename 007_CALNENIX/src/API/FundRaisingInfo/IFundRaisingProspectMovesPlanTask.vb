' Declares one task within a prospect moves plan. It holds the task's name, sort position, type,
' status, duration and dates, a letter code, an email flag, a product, and the names of the tasks
' that follow on success or failure, plus activity lists and lookups back to the plan and
' prospect.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanTask classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanTask
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProspectMovesPlanId() As Long
    Property TaskName() As String
    ''' <summary>
    ''' TaskSortOrder is an Integer position; MoveSortOrderDown and MoveSortOrderUp take no
    ''' arguments and act on this task.
    ''' </summary>
    Property TaskSortOrder() As Integer
    Property TaskTypeCode() As CALNENIX.API.Core.ICode
    Property TaskTypeCodeString() As String
    Property TaskDescription() As String
    Property DurationInDays() As Integer
    Property ProjectedCompletionDate() As Date
    ''' <summary>
    ''' Follow-on tasks are referenced by name string, not by id.
    ''' </summary>
    Property IfSuccessfulNextTaskName() As String
    Property IfNotSuccessfulNextTaskName() As String
    Property TaskStatusCode() As CALNENIX.API.Core.ICode
    Property TaskStatusCodeString() As String
    Property TaskStatusDate() As Date
    Property LetterId() As CALNENIX.API.Core.ICode
    Property LetterIdString() As String
    Property EmailSentFlag() As Boolean
    Property ProductId() As Long
    Property ConsiderPlanCompletedFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Activities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    Sub MoveSortOrderDown()
    Sub MoveSortOrderUp()
    ReadOnly Property SuccessTaskDescription() As String
    ReadOnly Property UnSuccessfulTaskDescription() As String
    Property PreventRecursion() As Boolean
    ''' <summary>
    ''' This lookup returns the plural plans collection type rather than a single plan.
    ''' </summary>
    ReadOnly Property ProspectMovesPlan() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlans
    ReadOnly Property ProspectPerTask() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProspectLastFirstName() As String
    ReadOnly Property PlanTypeCode() As String
    ReadOnly Property TaskActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
  End Interface
End Namespace
