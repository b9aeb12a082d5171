' Typed collection of submission-product links: Item shadows the base indexer so it returns
' IAbstractSubmissionProductLink directly, and the Overloads members add typed Add, AddNew and
' Remove beside the base collection's members.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionProductLinks classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionProductLinks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionProductLink)
  End Interface
End Namespace
