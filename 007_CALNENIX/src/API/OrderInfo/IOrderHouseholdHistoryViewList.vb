' Typed list of IOrderHouseholdHistoryView items. Unlike the other lists here, it declares no Fill
' of its own.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderHouseholdHistoryViewList classes implement.
  ''' </summary>
  Public Interface IOrderHouseholdHistoryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters written without ByVal are still passed by value, which is the Visual Basic
    ''' default.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView
    Overloads Function Add(Item As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView
    Overloads Sub Remove(Item As CALNENIX.API.OrderInfo.IOrderHouseholdHistoryView)
  End Interface
End Namespace
