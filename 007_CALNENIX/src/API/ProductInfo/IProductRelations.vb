Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelations classes implement.
  ''' </summary>
  Public Interface IProductRelations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductRelation
  End Interface
End Namespace
