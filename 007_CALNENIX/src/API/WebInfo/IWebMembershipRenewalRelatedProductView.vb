' A product related to a renewal membership option, identified by a RelatedProductId and ProductId
' pair. It carries display fields, order references, a default price as a Decimal and as formatted
' text, and its own PricingInfo price list. IsSelected and RateCodeLookup are its only writable
' members.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalRelatedProductView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalRelatedProductView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property RelatedProductId() As Long
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property ParentProduct() As String
    ReadOnly Property ShortName() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property SmallImageFileName() As String
    ReadOnly Property LargeImageFileName() As String
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    Property IsSelected() As Boolean
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property PricingInfo() As CALNENIX.API.WebInfo.IWebMembershipRenewalProdPriceViewList
    ReadOnly Property DefaultPrice() As Decimal
    ReadOnly Property DefaultPriceFormatted() As String
    Property RateCodeLookup() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderNo() As String
    ''' <summary>
    ''' OrderLineNo is Integer, while the detail view's OrderLineNumber is Decimal, so comparing the
    ''' two needs a conversion.
    ''' </summary>
    ReadOnly Property OrderLineNo() As Integer
    ReadOnly Property ShortDescription() As String
    ReadOnly Property RateStructureString() As String
  End Interface
End Namespace
