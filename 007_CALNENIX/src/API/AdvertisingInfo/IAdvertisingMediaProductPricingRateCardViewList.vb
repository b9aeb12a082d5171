Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingMediaProductPricingRateCardViewList classes implement.
  ''' </summary>
  Public Interface IAdvertisingMediaProductPricingRateCardViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
