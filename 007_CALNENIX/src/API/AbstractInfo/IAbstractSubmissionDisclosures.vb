' Declares the typed collection contract for submission disclosure answers, the type of
' IAbstractSubmission.AbstractSubmissionDisclosures. It has a typed indexer, a Fill by Long, and
' typed add and remove members.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionDisclosures classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionDisclosures
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure
    ''' <summary>
    ''' Overloads leaves any same-named IBusinessObjectCollection members visible beside this Fill.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractSubmissionDisclosureId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionDisclosure)
  End Interface
End Namespace
