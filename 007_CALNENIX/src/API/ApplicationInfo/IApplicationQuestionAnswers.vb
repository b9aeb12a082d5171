' Sets out the typed collection of question answers. The indexer, Fill, Add, AddNew and CreateNew
' are typed to IApplicationQuestionAnswer.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationQuestionAnswers classes implement.
  ''' </summary>
  Public Interface IApplicationQuestionAnswers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the inherited indexer name, so an index returns IApplicationQuestionAnswer.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer
    ''' <summary>
    ''' Fill is keyed by a single Long ApplicationQuestionAnswerId.
    ''' </summary>
    Overloads Sub Fill(ApplicationQuestionAnswerId As Long)
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationQuestionAnswer
  End Interface
End Namespace
