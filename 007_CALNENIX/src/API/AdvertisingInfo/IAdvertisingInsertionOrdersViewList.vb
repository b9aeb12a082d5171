' A typed collection of insertion-order rows. It adds typed indexing, add, create and remove, but
' declares no Fill overload.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingInsertionOrdersViewList classes implement.
  ''' </summary>
  Public Interface IAdvertisingInsertionOrdersViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The shadowing Default indexer returns IAdvertisingInsertionOrdersView from list(i).
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersView
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersView
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingInsertionOrdersView)
  End Interface
End Namespace
