' An alternative membership product offered at renewal, with identity, display and sort fields and
' three nested lists. PricingInfo holds its price options, and RelatedSubscriptions and
' RelatedMiscProducts share one related-product list type. IsSelected is the only settable
' property. SetRelatedProductSelections, the one method, takes an untyped ArrayList of keys and
' returns a Boolean.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalProdAltView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalProdAltView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property RelatedProductId() As Long
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property CurrencyCode() As String
    Property IsSelected() As Boolean
    ReadOnly Property BestRateStructure() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    ''' <summary>
    ''' SortOrder1 is Integer and SortOrder2 is Decimal, the same types as the first two parameters
    ''' of IWebMembershipRenewalProdAltViewList.Fill.
    ''' </summary>
    ReadOnly Property SortOrder1() As Integer
    ReadOnly Property SortOrder2() As Decimal
    ReadOnly Property QualifiedRateStructures() As ArrayList
    ReadOnly Property SmallImageFileName() As String
    ReadOnly Property LargeImageFileName() As String
    ReadOnly Property PricingInfo() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceViewList
    ReadOnly Property RelatedSubscriptions() As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductViewList
    ReadOnly Property RelatedMiscProducts() As CALNENIX.API.WebInfo.IWebMembershipRenewalRelatedProductViewList
    ReadOnly Property SelectedItems() As ArrayList
    ReadOnly Property OrderNo() As String
    ReadOnly Property OrderLineNo() As Integer
    ReadOnly Property ShortDescription() As String
    ReadOnly Property OrderSummary() As String
    ReadOnly Property HasRelatedSubscriptions() As Boolean
    ReadOnly Property HasRelatedMiscProducts() As Boolean
    ReadOnly Property HasRelatedProducts() As Boolean
    ''' <summary>
    ''' The keys arrive in an ArrayList, so their element type is not checked at compile time.
    ''' </summary>
    Function SetRelatedProductSelections(ByVal arrSelectedKeys As ArrayList) As Boolean
  End Interface
End Namespace
