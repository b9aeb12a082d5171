Namespace API.DigitalContentDeliveryInfo
  ''' <summary>
  ''' The members that the DigitalContentDeliverySetupList classes implement.
  ''' </summary>
  Public Interface IDigitalContentDeliverySetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Sub RemoveDeletedFiles()
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.DigitalContentDeliveryInfo.IDigitalContentDeliverySetup
  End Interface
End Namespace
