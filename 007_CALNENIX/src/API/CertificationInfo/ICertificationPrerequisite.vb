' Describes a prerequisite link between certification requirements. It holds month spacing fields,
' a read-only PrerequisiteRequirementList code list, and the owning ICertification.
Namespace API.CertificationInfo
  ''' <summary>
  ''' The members that the CertificationPrerequisite classes implement.
  ''' </summary>
  Public Interface ICertificationPrerequisite
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CertificationCode() As CALNENIX.API.Core.ICode
    Property CertificationCodeString() As String
    Property MonthsBetweenLastPrerequisite() As Integer
    Property MonthsFromLastPrerequisite() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property PrerequisiteRequirementList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' RequirementId and PrerequisiteRequirementId are plain Strings and match the last two
    ''' parameters of ICertificationPrerequisites.Fill.
    ''' </summary>
    Property PrerequisiteRequirementId() As String
    Property RequirementId() As String
    ReadOnly Property CertificationInfo() As CALNENIX.API.CertificationInfo.ICertification
  End Interface
End Namespace
