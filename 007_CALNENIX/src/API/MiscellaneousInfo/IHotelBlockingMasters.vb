' Collection contract for IHotelBlockingMaster records with a typed indexer, Add, AddNew,
' CreateNew, Remove and a three-key Fill.
Namespace API.MiscellaneousInfo
  ''' <summary>
  ''' The members that the HotelBlockingMasters classes implement.
  ''' </summary>
  Public Interface IHotelBlockingMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster
    ''' <summary>
    ''' The parameters line up with IHotelBlockingMaster's ProductId, FacilityMasterCustomer and
    ''' FacilitySubCustomer, using the same Long, String and Integer types.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Long, ByVal FacilityMasterCustomer As String, ByVal FacilitySubCustomer As Integer)
    Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster) As Integer
    Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster
    Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IHotelBlockingMaster)
  End Interface
End Namespace
