' Read-only view of one order line in a membership renewal: order and line keys, product identity,
' rate structure and rate code, the total amount with its currency and formatted text, five
' user-defined text fields, an image name and a sort order. Every member is a getter, so nothing
' here changes a line. It is the element type returned by
' IWebMembershipRenewalOrderDetailViewList.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipRenewalOrderDetailView classes implement.
  ''' </summary>
  Public Interface IWebMembershipRenewalOrderDetailView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property OrderNumber() As String
    ''' <summary>
    ''' Line numbers are Decimal here but Integer in the OrderLineNo members elsewhere, so moving
    ''' one across is a narrowing conversion.
    ''' </summary>
    ReadOnly Property OrderLineNumber() As Decimal
    ReadOnly Property RelatedLineNumber() As Decimal
    ReadOnly Property ProductId() As Long
    ReadOnly Property ProductCode() As String
    ReadOnly Property Description() As String
    ReadOnly Property Subsystem() As String
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateStructureString() As String
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCodeString() As String
    ReadOnly Property ActualTotalAmount() As Decimal
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property ActualTotalAmountFormatted() As String
    ReadOnly Property UserDefinedField1() As String
    ReadOnly Property UserDefinedField2() As String
    ReadOnly Property UserDefinedField3() As String
    ReadOnly Property UserDefinedField4() As String
    ReadOnly Property UserDefinedField5() As String
    ReadOnly Property ActualTotalAmountWithRCFormatted() As String
    ReadOnly Property SmallImageFileName() As String
    ReadOnly Property SortOrder() As Integer
  End Interface
End Namespace
