Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvMediaAdvertisingPagesView classes implement.
  ''' </summary>
  Public Interface IAdvMediaAdvertisingPagesView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
