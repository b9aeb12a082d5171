' Declares the typed collection contract for reviewer expertise records.
' IAbstractReviewer.AbstractReviewerExpertiseList returns this type.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewerExpertiseList classes implement.
  ''' </summary>
  Public Interface IAbstractReviewerExpertiseList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise
    ''' <summary>
    ''' Fill takes one Long named after the element's id. Overloads keeps any same-named inherited
    ''' members visible beside it.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractReviewerExpertiseId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewerExpertise)
  End Interface
End Namespace
