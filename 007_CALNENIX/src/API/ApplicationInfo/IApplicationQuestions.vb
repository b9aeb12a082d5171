' Sets out the typed collection of application questions. It spells its Fill and Move ids as Int64
' and the Add result as Int32, which are the same types as Long and Integer in sibling files.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationQuestions classes implement.
  ''' </summary>
  Public Interface IApplicationQuestions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal ApplicationQuestionId As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationQuestion) As Int32
    Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationQuestion
    Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationQuestion
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationQuestion)
    ''' <summary>
    ''' Move takes an ApplicationQuestionId and a MoveUp flag, the same shape as Move on
    ''' IApplicationProductQuestions.
    ''' </summary>
    Sub Move(ByVal ApplicationQuestionId As Int64, ByVal MoveUp As Boolean)
  End Interface
End Namespace
