' Typed collection of submission topics, shadowing the base indexer and adding typed Add, AddNew,
' CreateNew and Remove.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionTopics classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionTopics
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic
    ''' <summary>
    ''' Like the keyword collection, Fill takes both the submission id and a topic string rather
    ''' than a single id.
    ''' </summary>
    Overloads Sub Fill(ByVal AbstractSubmissionId As Long, ByVal Topic As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic) As Integer
    Overloads Function AddNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic
    Function CreateNew() As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic)
  End Interface
End Namespace
