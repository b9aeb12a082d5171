' Defines the typed collection of solicitor goals returned by IFundRaisingSolicitor.Goals, with an
' integer indexer and goal-typed Fill, Add, AddNew, CreateNew and Remove.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingSolicitorGoals classes implement.
  ''' </summary>
  Public Interface IFundRaisingSolicitorGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base collection's Item by name, so indexing through this interface gives
    ''' IFundRaisingSolicitorGoal without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal
    Overloads Sub Fill(ByVal FundRaisingSolicitorGoalId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal)
  End Interface
End Namespace
