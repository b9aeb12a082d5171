' A typed collection of competitor-ad records, filled by one Long competitor-ad ID.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingCustomerCompetitorAds classes implement.
  ''' </summary>
  Public Interface IAdvertisingCustomerCompetitorAds
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Parameters without ByVal are passed by value in Visual Basic, so these signatures behave the
    ''' same as the ByVal ones in sibling collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd
    Overloads Sub Fill(ByVal AdvertisingCustomerCompetitorAdId As Long)
    Overloads Function Add(Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd) As Integer
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd
    Function CreateNew() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd
    Overloads Sub Remove(Item As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomerCompetitorAd)
  End Interface
End Namespace
