' Contract for one condition attached to an award. It holds organization and award keys, the
' condition's own id, description text and sort order, a condition type held both as ICode and as
' String, and read-only audit fields with a concurrency id.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardProgramCondition classes implement.
  ''' </summary>
  Public Interface IAwardProgramCondition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardConditionId() As Long
    Property AwardId() As Long
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SortOrder() As Integer
    Property ConditionTypeCode() As CALNENIX.API.Core.ICode
    Property ConditionTypeCodeString() As String
  End Interface
End Namespace
