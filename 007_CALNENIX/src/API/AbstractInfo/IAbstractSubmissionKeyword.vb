' Declares one keyword attached to an abstract submission: the owning submission's id and object,
' the keyword as an ICode, as a String and as Keyword text, and read-only change-tracking fields.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionKeyword classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionKeyword
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionId() As long
    Property KeywordCode() As CALNENIX.API.Core.ICode
    Property KeywordCodeString() As string
    ReadOnly Property AddedOn() As date
    ReadOnly Property AddedBy() As string
    ReadOnly Property ChangedOn() As date
    ReadOnly Property ChangedBy() As string
    ReadOnly Property ConcurrencyId() As long
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Property Keyword() As string
  End Interface
End Namespace
