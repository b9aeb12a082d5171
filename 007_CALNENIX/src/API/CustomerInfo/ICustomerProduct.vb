' Declares an editable business object for a product brand listed against one customer, keyed by a
' Long CustomerProductId, with category and subcategory codes and two default flags. The audit
' fields and OrderExhibitionBoothProducts are read-only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerProduct classes implement.
  ''' </summary>
  Public Interface ICustomerProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerProductId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property ProductBrandName() As String
    Property DirectoryDescription() As String
    Property DefaultToShowsFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrderExhibitionBoothProducts() As CALNENIX.API.OrderInfo.IOrderExhibitionBoothProducts
    Property ProductCategoryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Each category code is exposed twice, once as an ICode and once as a String. The contract
    ''' does not declare how the two stay in step.
    ''' </summary>
    Property ProductCategoryCodeString() As String
    Property ProductCategorySubCode() As CALNENIX.API.Core.ICode
    Property ProductCategorySubCodeString() As String
    Property DefaultToAdvFlag() As Boolean
  End Interface
End Namespace
