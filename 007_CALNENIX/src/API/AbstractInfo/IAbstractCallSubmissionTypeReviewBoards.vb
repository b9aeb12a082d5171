' Declares the typed collection of review boards. Unlike several siblings, it declares no Fill of
' its own.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewBoards classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewBoards
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Typed default indexer: through this interface, coll(i) returns an
    ''' IAbstractCallSubmissionTypeReviewBoard rather than the base element type.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewBoard)
  End Interface
End Namespace
