' Describes one dated evaluation of a volunteer, keyed by a Long id and tied to a customer through
' the MasterCustomerId and SubCustomerId pair. The evaluator is held as a user id string, and a
' read-only security-user object is exposed beside it.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerEvaluation classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerEvaluation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerVolunteerEvaluationId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property EvaluationDate() As Date
    Property EvaluatedByUserId() As String
    Property OverallEvaluationScoreCode() As CALNENIX.API.Core.ICode
    Property OverallEvaluationScoreCodeString() As String
    ''' <summary>
    ''' The evaluation period is two independent Date values, and nothing declared here orders them.
    ''' </summary>
    Property EvaluationPeriodBeginDate() As Date
    Property EvaluationPeriodEndDate() As Date
    Property EvaluationComments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EvaluatorInfo() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser
  End Interface
End Namespace
