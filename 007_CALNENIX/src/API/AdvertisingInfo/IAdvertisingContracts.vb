' A typed collection of advertising contracts, filled by a single Long contract ID.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContracts classes implement.
  ''' </summary>
  Public Interface IAdvertisingContracts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows replaces the base indexer, so list(i) yields IAdvertisingContract without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
    Overloads Sub Fill(ByVal ContractId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContract) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingContract)
  End Interface
End Namespace
