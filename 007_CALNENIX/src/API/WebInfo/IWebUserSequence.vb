' Contract for one sequence number recorded for a web user, keyed by the user's string id and
' numeric id, with read-only audit fields.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebUserSequence classes implement.
  ''' </summary>
  Public Interface IWebUserSequence
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property UserIdNum() As Long
    Property Sequence() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
