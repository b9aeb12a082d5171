Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSubCategories classes implement.
  ''' </summary>
  Public Interface IProductSubCategories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
