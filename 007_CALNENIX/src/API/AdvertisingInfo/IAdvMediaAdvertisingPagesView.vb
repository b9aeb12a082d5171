Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvMediaAdvertisingPagesView classes implement.
  ''' </summary>
  Public Interface IAdvMediaAdvertisingPagesView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ClassifiedAdPages() As Decimal
    ReadOnly Property DisplayAdPages() As Decimal
  End Interface
End Namespace
