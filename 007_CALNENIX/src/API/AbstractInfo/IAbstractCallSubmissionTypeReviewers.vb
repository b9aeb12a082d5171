' Declares the typed collection of submission type reviewers, with typed indexing, add, create and
' remove. Unlike the file type and staff collections, it declares no Fill of its own.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewers classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write reviewers(i) and get a typed reviewer without calling Item by
    ''' name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewer)
  End Interface
End Namespace
