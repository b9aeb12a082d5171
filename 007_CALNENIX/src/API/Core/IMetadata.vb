Namespace API.Core
  ''' <summary>
  ''' Members that AbstractCallSubmissionTypeScoringControl implements under this name; IAbstractCallSubmissionTypeScoringControl inherits it.
  ''' </summary>
  Public Interface IMetadata
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
