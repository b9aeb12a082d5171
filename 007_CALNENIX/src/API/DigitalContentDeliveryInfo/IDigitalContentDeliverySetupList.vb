Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliverySetupList classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliverySetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Sub RemoveDeletedFiles()
  End Interface
End Namespace
