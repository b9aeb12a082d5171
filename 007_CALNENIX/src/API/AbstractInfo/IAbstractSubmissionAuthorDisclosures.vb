' Declares only a typed indexer and CreateNew for author disclosures. Unlike the sibling
' collections, it declares no typed Add, AddNew, Remove or Fill.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionAuthorDisclosures classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionAuthorDisclosures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosure
  End Interface
End Namespace
