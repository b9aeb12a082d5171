' Declares the typed collection contract for review process e-mail entries.
' IAbstractReviewProcessBase.AbstractReviewProcessEmailBases returns this type.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractReviewProcessEmailBases classes implement.
  ''' </summary>
  Public Interface IAbstractReviewProcessEmailBases
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows makes the indexer return IAbstractReviewProcessEmailBase, so callers need no cast.
    ''' Through the base interface, the inherited indexer applies.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractReviewProcessEmailBase)
  End Interface
End Namespace
