' Typed collection of reviewer evaluations, the type returned by
' IAbstractSubmissionReviewer.AbstractSubmissionReviewerEvaluations; Item shadows the base indexer
' to return the typed element, and the overloaded members accept and return
' IAbstractSubmissionReviewerEvaluation.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionReviewerEvaluations classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionReviewerEvaluations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionReviewerEvaluation)
  End Interface
End Namespace
