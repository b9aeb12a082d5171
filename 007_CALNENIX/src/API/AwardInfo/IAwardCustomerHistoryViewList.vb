' Typed list contract for IAwardCustomerHistoryView rows over IBusinessObjectCollection. The
' shadowed default indexer and the Add, AddNew, CreateNew and Remove members all use the view
' interface, and Add returns an Integer.
Namespace API.AwardInfo
  ''' <summary>
  ''' The members that the AwardCustomerHistoryViewList classes implement.
  ''' </summary>
  Public Interface IAwardCustomerHistoryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AwardInfo.IAwardCustomerHistoryView
    Overloads Function Add(ByVal Item As CALNENIX.API.AwardInfo.IAwardCustomerHistoryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AwardInfo.IAwardCustomerHistoryView
    Function CreateNew() As CALNENIX.API.AwardInfo.IAwardCustomerHistoryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AwardInfo.IAwardCustomerHistoryView)
  End Interface
End Namespace
