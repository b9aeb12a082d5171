' Holds one topic entry for a call and submission type, made of a Long id, string keys for
' organization, unit, call, submission type and topic, and audit fields.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeTopic classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeTopic
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeTopicId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter here, so callers cannot write them through
    ''' this interface.
    ''' </summary>
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    Property TopicCode() As String
  End Interface
End Namespace
