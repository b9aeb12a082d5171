' Typed collection of social usage records; unlike most sibling collections it declares no typed
' Remove overload.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSocialUsages classes implement.
  ''' </summary>
  Public Interface IProductSocialUsages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default property, so an item is read as list(i) and returned as IProductSocialUsage.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductSocialUsage
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductSocialUsage) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductSocialUsage
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductSocialUsage
  End Interface
End Namespace
