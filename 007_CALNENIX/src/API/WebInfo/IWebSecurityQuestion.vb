' A security question with its id, text and active flag, all writable, plus read-only audit
' fields. AddedOn is DateTime but ChangedOn is a String, so comparing the two needs a conversion.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSecurityQuestion classes implement.
  ''' </summary>
  Public Interface IWebSecurityQuestion
    Inherits CALNENIX.API.Core.IBusinessObject
    Property QuestionId() As Long
    Property Question() As String
    Property ActiveFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As String
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
