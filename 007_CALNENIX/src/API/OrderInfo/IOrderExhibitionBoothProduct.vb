' Contract for one product listed against an exhibition booth order line. It carries category and
' subcategory codes, brand name, directory description and read-only audit stamps.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderExhibitionBoothProduct classes implement.
  ''' </summary>
  Public Interface IOrderExhibitionBoothProduct
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' OrderExhibitionBoothProductId is settable and is the Long key that
    ''' IOrderExhibitionBoothProducts.Fill accepts.
    ''' </summary>
    Property OrderExhibitionBoothProductId() As Long
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property CustomerProductId() As Long
    Property ProductCategoryCode() As CALNENIX.API.Core.ICode
    Property ProductCategorySubcode() As CALNENIX.API.Core.ICode
    Property ProductBrandName() As String
    Property DirectoryDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
