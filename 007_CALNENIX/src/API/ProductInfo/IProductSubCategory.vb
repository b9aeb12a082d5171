' Links a product category to one subcategory code, and exposes the subcategory's description and
' a code list read-only.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductSubCategory classes implement.
  ''' </summary>
  Public Interface IProductSubCategory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductCategoryId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' The code list is read-only and sits next to the settable ProductSubCategory string.
    ''' </summary>
    ReadOnly Property ProductSubCategoryList() As CALNENIX.API.Core.ICodeList
    Property ProductSubCategory() As String
    ReadOnly Property ProductSubCategoryDescription() As String
  End Interface
End Namespace
