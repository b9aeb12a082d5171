' Declares a typed collection of IProductOption items. Fill takes a Decimal ProductOptionId,
' matching the key type on IProductOption. The shadowing Item indexer returns IProductOption when
' called through this interface.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductOptions classes implement.
  ''' </summary>
  Public Interface IProductOptions
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductOption
    Overloads Sub Fill(ByVal ProductOptionId As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductOption) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductOption
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductOption
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductOption)
  End Interface
End Namespace
