' Typed collection of revision status records built on the base business-object collection; the
' shadowing Item indexer and the Overloads Add, AddNew and Remove let callers work with
' IAbstractSubmissionRevisionStatus without casting.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionRevisionStatuses classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionRevisionStatuses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus)
  End Interface
End Namespace
