Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelations classes implement.
  ''' </summary>
  Public Interface IProductRelations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductRelation
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductRelation
  End Interface
End Namespace
