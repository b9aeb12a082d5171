' Describes a read-only row joining a product with an order line and the ordering customer,
' carrying order and invoice identifiers, quantity, total, paid and balance amounts. Every member
' is ReadOnly, so nothing can be assigned through this contract.
Namespace API.ProductInfo
  ''' <summary>
  ''' The members that the ProductReviewAdvertiserView classes implement.
  ''' </summary>
  Public Interface IProductReviewAdvertiserView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property MasterProductFlag() As Boolean
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' Order line numbers are Decimal here rather than Integer, so comparisons with other order
    ''' line fields must use the same type.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderDate() As Date
    ReadOnly Property OrderNoLineNumber() As String
    ReadOnly Property InvoiceNumber() As String
    ReadOnly Property OrderQuantity() As Long
    ReadOnly Property BaseTotalAmount() As Decimal
    ''' <summary>
    ''' The customer is given as a pair of a string master ID and an integer sub ID.
    ''' </summary>
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property LastFirstName() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property TotalPaid() As Decimal
    ReadOnly Property Balance() As Decimal
    ReadOnly Property AdvertisingProductId() As Long
    ReadOnly Property MediaCode() As String
    ReadOnly Property SearchName() As String
  End Interface
End Namespace
