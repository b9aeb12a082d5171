' Typed collection of IFundRaisingEventTasksView rows, with a three-key Fill plus a typed indexer
' and item methods.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTasksViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTasksViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView
    ''' <summary>
    ''' Fill takes event, sub-event and task ids, matching the EventId, SubEventId and TaskId
    ''' getters on the row type.
    ''' </summary>
    Overloads Sub Fill(EventId As Long, SubEventId As Long, TaskId As Long)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasksView)
  End Interface
End Namespace
