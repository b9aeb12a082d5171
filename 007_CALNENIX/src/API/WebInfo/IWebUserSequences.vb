' Typed collection contract for a web user's sequences, with typed indexing, add, create and
' remove, plus a keyed Fill.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebUserSequences classes implement.
  ''' </summary>
  Public Interface IWebUserSequences
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebUserSequence
    ''' <summary>
    ''' Fill takes a user id, a numeric user id and a sequence, matching the three writable
    ''' properties of IWebUserSequence.
    ''' </summary>
    Overloads Sub Fill(ByVal UserId As String, ByVal UserIdNum As Long, ByVal Sequence As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebUserSequence) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebUserSequence
    Function CreateNew() As CALNENIX.API.WebInfo.IWebUserSequence
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebUserSequence)
  End Interface
End Namespace
