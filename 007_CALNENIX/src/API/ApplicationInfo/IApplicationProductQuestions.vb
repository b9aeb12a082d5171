' Sets out the typed collection of product questions, with typed Add, AddNew, CreateNew and
' Remove. Move takes an ApplicationProductQuestionId and a MoveUp flag. No indexer is shadowed, so
' indexing yields the base collection's item type.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationProductQuestions classes implement.
  ''' </summary>
  Public Interface IApplicationProductQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.ApplicationInfo.IApplicationProductQuestion) As Integer
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestion
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationProductQuestion
    Overloads Sub Remove(Item As CALNENIX.API.ApplicationInfo.IApplicationProductQuestion)
    Sub Move(ApplicationProductQuestionId As Long, MoveUp As Boolean)
  End Interface
End Namespace
