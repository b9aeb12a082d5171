' Declares the typed collection that links products to discount category codes, filled by
' organization, organization unit, category code and product id.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductDiscountCategories classes implement.
  ''' </summary>
  Public Interface IProductDiscountCategories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductDiscountCategory
    ''' <summary>
    ''' The category code is passed as a String, the same type as DiscountCategoryCode on
    ''' IProductDiscountCategory.
    ''' </summary>
    Overloads Sub Fill(OrganizationId As String, OrganizationUnitId As String, DiscountCategoryCode As String, ProductId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductDiscountCategory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductDiscountCategory
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductDiscountCategory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductDiscountCategory)
  End Interface
End Namespace
