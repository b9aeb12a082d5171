Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliverySendLogs classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliverySendLogs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
