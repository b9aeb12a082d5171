' Declares a typed collection of IProductRelatedRole items with Add, AddNew and Remove. Unlike
' most sibling collections here, it declares no CreateNew or Fill.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductRelatedRoles classes implement.
  ''' </summary>
  Public Interface IProductRelatedRoles
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ProductInfo.IProductRelatedRole
    Overloads Function Add(ByVal Item As CALNENIX.API.ProductInfo.IProductRelatedRole) As Integer
    Overloads Function AddNew() As CALNENIX.API.ProductInfo.IProductRelatedRole
    Overloads Sub Remove(ByVal Item As CALNENIX.API.ProductInfo.IProductRelatedRole)
  End Interface
End Namespace
