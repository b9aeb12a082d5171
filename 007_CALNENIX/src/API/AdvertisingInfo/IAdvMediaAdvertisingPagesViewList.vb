Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvMediaAdvertisingPagesViewList classes implement.
  ''' </summary>
  Public Interface IAdvMediaAdvertisingPagesViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesView
  End Interface
End Namespace
