' Describes one stage of a moves plan type: its own Decimal id, sort position, stage code as an
' ICode and a String, a pipeline percentage and an active flag.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTypeStage classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTypeStage
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingMovesPlanTypeStageId() As Decimal
    ''' <summary>
    ''' Int32 is the same type as Integer, which task templates use for TaskSortOrder.
    ''' </summary>
    Property SortOrder() As Int32
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MovesPlanType() As String
    Property MovesStageCode() As CALNENIX.API.Core.ICode
    Property MovesStageCodeString() As String
    ''' <summary>
    ''' A plain Decimal; the contract sets no unit or range for it.
    ''' </summary>
    Property PipelinePercent() As Decimal
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Int64
    Property PreventRecursion() As Boolean
    ''' <summary>
    ''' Parameterless and returning nothing, the same as the matching pair on
    ''' IFundRaisingMovesPlanTaskTemplate.
    ''' </summary>
    Sub MoveSortOrderDown()
    Sub MoveSortOrderUp()
  End Interface
End Namespace
