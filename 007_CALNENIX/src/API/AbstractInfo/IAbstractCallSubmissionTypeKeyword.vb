' Declares one keyword attached to a call and submission type: id, organization scope, call and
' type codes, read-only audit fields, and the keyword as a String.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeKeyword classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeKeyword
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractCallSubmissionTypeKeywordId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property AbstractCallCode() As String
    Property SubmissionTypeCode() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' Unlike most codes in these interfaces, KeywordCode is a plain String with no ICode
    ''' counterpart.
    ''' </summary>
    Property KeywordCode() As String
  End Interface
End Namespace
