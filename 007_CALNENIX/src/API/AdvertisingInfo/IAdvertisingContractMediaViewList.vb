Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractMediaViewList classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractMediaViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
