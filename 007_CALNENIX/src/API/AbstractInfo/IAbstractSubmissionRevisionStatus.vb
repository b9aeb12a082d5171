' One revision status record of an abstract submission, keyed by RevisionId and the submission id,
' naming a customer, with comments, read-only tracking fields and the two settable flags
' CurrentFlag and AdminFlag.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionRevisionStatus classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionRevisionStatus
    Inherits CALNENIX.API.Core.IBusinessObject
    Property RevisionId() As Long
    Property AbstractSubmissionId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property Comments() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property CurrentFlag() As Boolean
    Property AdminFlag() As Boolean
  End Interface
End Namespace
