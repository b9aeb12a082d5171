' One requirement entry on an abstract submission, identified by its own id and the owning
' submission id, with a code and a subcode, a quantity and comments; the code and subcode are each
' settable both as an ICode and as a String.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionRequirement classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionRequirement
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionRequirementId() As Long
    Property AbstractSubmissionId() As Long
    Property RequirementCode() As CALNENIX.API.Core.ICode
    Property RequirementCodeString() As String
    Property RequirementSubcode() As CALNENIX.API.Core.ICode
    Property RequirementSubcodeString() As String
    Property Quantity() As Long
    Property Comments() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
