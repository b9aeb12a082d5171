' Declares the typed collection of product categories, shadowing the base Item so indexing yields
' IProductCategory and adding typed Add, AddNew, CreateNew and Remove.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCategories classes implement.
  ''' </summary>
  Public Interface IProductCategories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductCategory
    ''' <summary>
    ''' Overloads adds this typed signature beside the inherited Add rather than replacing it.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductCategory) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductCategory
    Function CreateNew() As CALNENIX.API.ProductInfo.IProductCategory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductCategory)
  End Interface
End Namespace
