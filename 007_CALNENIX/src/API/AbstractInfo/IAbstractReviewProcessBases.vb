' Declares the typed collection contract for review process steps over IBusinessObjectCollection.
' It adds a typed indexer, a Fill that takes a Long, and typed Add, AddNew, CreateNew and Remove
' members.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewProcessBases classes implement.
  ''' </summary>
  Public Interface IAbstractReviewProcessBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase
    ''' <summary>
    ''' Fill takes a single Long named after the element's id field. The interface does not state
    ''' what is loaded for it.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractReviewProcessBaseId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBase)
  End Interface
End Namespace
