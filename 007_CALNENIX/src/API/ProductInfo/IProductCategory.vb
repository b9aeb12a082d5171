' Describes one category assignment of a product: a category code linked to a product id, with
' read-only sub-categories, the owning product and an application resource.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductCategory classes implement.
  ''' </summary>
  Public Interface IProductCategory
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as Long, so these ids share a type with the Long product ids in the
    ''' sibling interfaces.
    ''' </summary>
    Property ProductCategoryId() As Int64
    Property ProductId() As Int64
    Property Category() As CALNENIX.API.Core.ICode
    Property CategoryString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ReadOnly Property SubCategories() As CALNENIX.API.ProductInfo.IProductSubCategories
    ReadOnly Property Subsystem() As String
    ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct
    ''' <summary>
    ''' ResourceId is settable, while the ResourceInfo object beside it is read-only.
    ''' </summary>
    Property ResourceId() As Int64
    ReadOnly Property ResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource
  End Interface
End Namespace
