Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductQuickPicks classes implement.
  ''' </summary>
  Public Interface IProductQuickPicks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
