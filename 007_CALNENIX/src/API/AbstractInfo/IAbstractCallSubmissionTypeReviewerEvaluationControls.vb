' Declares the typed collection of reviewer evaluation controls, with typed Add, AddNew, CreateNew
' and Remove but no Fill.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractCallSubmissionTypeReviewerEvaluationControls classes implement.
  ''' </summary>
  Public Interface IAbstractCallSubmissionTypeReviewerEvaluationControls
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl) As Integer
    ''' <summary>
    ''' AddNew and CreateNew return the same element type. The interface does not say whether either
    ''' one adds the item to the collection.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewerEvaluationControl)
  End Interface
End Namespace
