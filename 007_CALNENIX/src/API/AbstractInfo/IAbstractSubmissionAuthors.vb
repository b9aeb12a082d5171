' Declares the typed collection contract for submission authors, which
' IAbstractSubmission.AbstractSubmissionAuthors returns. It has typed Add, AddNew, CreateNew,
' Remove and an indexer, but no Fill.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionAuthors classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionAuthors
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor)
    ''' <summary>
    ''' Shadows makes the indexer return IAbstractSubmissionAuthor when it is called through this
    ''' interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthor
  End Interface
End Namespace
