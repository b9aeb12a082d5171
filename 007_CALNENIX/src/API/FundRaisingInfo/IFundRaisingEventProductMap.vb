' Describes the mapping of a product to a fund-raising event detail. It has a description,
' category, subcategory and type codes, and web flags, plus read-only audit fields. It also gives
' read-only views of the mapped product, the event, auction items, budget details and event
' products.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProductMap classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProductMap
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventDetailId() As Long
    Property ProductId() As Long
    Property MapDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property AuctionItems() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems
    ReadOnly Property MappedProduct() As CALNENIX.API.ProductInfo.IProduct
    Property MapCategoryCode() As CALNENIX.API.Core.ICode
    Property MapTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property MapCategoryCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property BudgetDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails
    ReadOnly Property MapTypeCodeList() As CALNENIX.API.Core.ICodeList
    ReadOnly Property EventName() As String
    ''' <summary>
    ''' The map's own id is declared after the related views, but it is settable like the event
    ''' detail and product ids.
    ''' </summary>
    Property FundRaisingEventProductMapId() As Long
    ReadOnly Property EventProducts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts
    Property WebDefaultDonationFlag() As Boolean
    Property WebEnabledFlag() As Boolean
    Property MapCategorySubcode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The category and type codes also have String forms; MapCategorySubcode has only an ICode
    ''' form, and nothing here keeps each pair in step.
    ''' </summary>
    Property MapCategoryCodeString() As String
    Property MapTypeCodeString() As String
  End Interface
End Namespace
