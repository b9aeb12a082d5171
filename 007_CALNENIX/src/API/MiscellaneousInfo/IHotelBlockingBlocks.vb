' Collection contract typing Add, AddNew, CreateNew and Remove to IHotelBlockingBlock, returned by
' IHotelBlockingMaster.Blocks. It declares no Fill and no shadowed indexer, so reads by index use
' the inherited member.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelBlockingBlocks classes implement.
  ''' </summary>
  Public Interface IHotelBlockingBlocks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingBlock)
  End Interface
End Namespace
