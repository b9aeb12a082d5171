' Declares a typed collection of IProductMobileImage items with Add, AddNew, CreateNew and Remove.
' Unlike IProductMobileControls, it declares no Fill overload.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductMobileImages classes implement.
  ''' </summary>
  Public Interface IProductMobileImages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.ProductInfo.IProductMobileImage
    Overloads Function Add(Item As CALNENIX.API.ProductInfo.IProductMobileImage) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductMobileImage
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductMobileImage
    Overloads Sub Remove(Item As CALNENIX.API.ProductInfo.IProductMobileImage)
  End Interface
End Namespace
