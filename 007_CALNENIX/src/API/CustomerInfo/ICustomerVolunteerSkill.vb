' Describes one skill held by a volunteer, with skill, level and level-evaluation codes, each as
' ICode and String, plus the evaluator's own customer id pair.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerVolunteerSkill classes implement.
  ''' </summary>
  Public Interface ICustomerVolunteerSkill
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property SkillCode() As CALNENIX.API.Core.ICode
    Property SkillCodeString() As String
    Property SkillLevelCode() As CALNENIX.API.Core.ICode
    Property SkillLevelCodeString() As String
    Property SkillLevelEvaluationCode() As CALNENIX.API.Core.ICode
    Property SkillLevelEvaluationCodeString() As String
    ''' <summary>
    ''' The evaluator is stored only as an id pair, with no object property beside it.
    ''' </summary>
    Property EvaluatedByMasterCustomerId() As String
    Property EvaluatedBySubCustomerId() As Integer
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
