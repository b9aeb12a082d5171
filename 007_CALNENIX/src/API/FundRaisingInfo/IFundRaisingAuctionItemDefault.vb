' Contract for default auction settings held per organization unit and event detail, further
' distinguished by map category, subcode and map type, each settable as ICode or as String.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingAuctionItemDefault classes implement.
  ''' </summary>
  Public Interface IFundRaisingAuctionItemDefault
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingAuctionItemDefaultId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property FundRaisingEventDetailId() As Long
    Property MapCategoryCode() As CALNENIX.API.Core.ICode
    Property MapCategoryCodeString() As String
    Property MapCategorySubcode() As CALNENIX.API.Core.ICode
    Property MapCategorySubcodeString() As String
    ''' <summary>
    ''' MinBidPercent and GuaranteedBidPercent are Decimal percentages, unlike the fixed amounts on
    ''' IFundRaisingAuctionItem; BidLines is an Integer count.
    ''' </summary>
    Property MinBidPercent() As Decimal
    Property GuaranteedBidPercent() As Decimal
    Property BidLines() As Integer
    Property TaxableFlag() As Boolean
    Property SpecialTaxableFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property MapTypeCode() As CALNENIX.API.Core.ICode
    Property MapTypeCodeString() As String
  End Interface
End Namespace
