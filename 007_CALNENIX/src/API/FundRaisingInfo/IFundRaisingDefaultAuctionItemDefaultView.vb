' Contract for default auction item settings, tied to an event detail by a Long id. It holds
' minimum and guaranteed bid percentages, a bid line count, two taxable flags, and two codes each
' given as ICode and as String.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingDefaultAuctionItemDefaultView classes implement.
  ''' </summary>
  Public Interface IFundRaisingDefaultAuctionItemDefaultView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingAuctionItemDefaultId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property FundRaisingEventDetailId() As Long
    Property MapCategoryCode() As CALNENIX.API.Core.ICode
    Property MapCategoryCodeString() As String
    ''' <summary>
    ''' Both percentages are Decimals. Whether 10 stands for ten percent or 0.10 depends on the
    ''' scale the implementer uses, which this interface does not fix.
    ''' </summary>
    Property MinBidPercent() As Decimal
    Property GtdBidPercent() As Decimal
    Property BidLines() As Integer
    Property TaxableFlag() As Boolean
    Property SpecialTaxableFlag() As Boolean
    Property MapTypeCode() As CALNENIX.API.Core.ICode
    Property MapTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
