' A typed collection of advertising products, with no Fill overload.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingProducts classes implement.
  ''' </summary>
  Public Interface IAdvertisingProducts
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' The shadowing Default indexer returns IAdvertisingProduct without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct
    Overloads Function Add(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AdvertisingInfo.IAdvertisingProduct)
  End Interface
End Namespace
