' Typed collection of IFundRaisingEventTask items. Fill loads it from one Long id, and the indexer
' and item methods are narrowed to that task type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTasks classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTasks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask
    ''' <summary>
    ''' The parameter is named as a task id, so this overload is keyed on one task rather than on an
    ''' event or committee.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingEventTaskId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask)
  End Interface
End Namespace
