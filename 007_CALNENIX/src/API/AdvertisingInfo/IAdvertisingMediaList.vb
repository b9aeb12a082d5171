Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingMediaList classes implement.
  ''' </summary>
  Public Interface IAdvertisingMediaList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
