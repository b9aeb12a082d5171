Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductWarehouses classes implement.
  ''' </summary>
  Public Interface IProductWarehouses
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
