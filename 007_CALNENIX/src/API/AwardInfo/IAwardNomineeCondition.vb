' Contract linking a nominee to an award program condition on IBusinessObject, with Long ids for
' the nominee condition, the award, the program condition and the nominee, plus organization keys.
' It holds a validation flag with the validating user and the validation date. Read-only members
' give audit stamps, the program condition object and its description, type code string and sort
' order.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardNomineeCondition classes implement.
  ''' </summary>
  Public Interface IAwardNomineeCondition
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AwardNomineeConditionId() As Long
    Property AwardId() As Long
    Property AwardConditionId() As Long
    Property AwardNomineeId() As Long
    Property ValidatedFlag() As Boolean
    Property ValidatedBy() As String
    Property ValidationDate() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProgramCondition() As CALNENIX.API.AwardInfo.IAwardProgramCondition
    ReadOnly Property ConditionDescription() As String
    ReadOnly Property ConditionTypeCodeString() As String
    ReadOnly Property SortOrder() As Integer
  End Interface
End Namespace
