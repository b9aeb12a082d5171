' Typed collection of IFundRaisingEventTaskActivity items, the type that
' IFundRaisingEventTask.TaskActivities returns. Its indexer and item methods narrow the base
' collection members to that element type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTaskActivities classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTaskActivities
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity
    ''' <summary>
    ''' Remove takes the item itself, not an index.
    ''' </summary>
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivity)
  End Interface
End Namespace
