Namespace API.InventoriedProductInfo
  ''' <summary>
  ''' The members that the INV610Uploads classes implement.
  ''' </summary>
  Public Interface IINV610Uploads
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
