' Typed collection of abstract submissions, the parent type that the keyword, topic, product link,
' reviewer, evaluation, scoring and text block interfaces point back to through their
' AbstractSubmissionInfo properties.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissions classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Overloads Sub Fill(ByVal AbstractSubmissionId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmission) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmission)
  End Interface
End Namespace
