' Describes one task in a moves plan template: its parent template id, name, sort position, type,
' duration in days, and the names of the next task on success and on failure. Read-only
' description properties sit beside those two next-task names.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTaskTemplate classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTaskTemplate
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Decimal, the same type as IFundRaisingMovesPlanTemplate.FundRaisingMovesPlanTemplateId and
    ''' the first Fill parameter of IFundRaisingMovesPlanTaskTemplates.
    ''' </summary>
    Property FundRaisingMovesPlanTemplateId() As Decimal
    Property TaskName() As String
    Property TaskSortOrder() As Integer
    Property TaskTypeCode() As CALNENIX.API.Core.ICode
    Property TaskTypeCodeString() As String
    Property TaskDescription() As String
    Property DurationInDays() As Integer
    ''' <summary>
    ''' Next tasks are referred to by TaskName strings rather than by an id, so renaming a task
    ''' leaves any of these strings that still hold the old name unmatched.
    ''' </summary>
    Property IfSuccessfulNextTaskName() As String
    Property IfNotSuccessfulNextTaskName() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property SuccessTaskDescription() As String
    ReadOnly Property UnSuccessfulDescription() As String
    Property PreventRecursion() As Boolean
    Sub MoveSortOrderDown()
    Sub MoveSortOrderUp()
  End Interface
End Namespace
