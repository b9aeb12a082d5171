' Models an advertising medium and its editable settings: organization, description, linked
' product, media/class/invoice-rule codes, publisher, due dates and page counts. It exposes
' read-only related data, including contract media, contacts, products, orders, subscription
' issues, purchase analysis and page-count views. Calculated page and percent values sit beside
' the stored ones. Two methods drive work on demand: the purchase-analysis overloads take either
' no range, a billing cycle, or a single issue, and GetAdevertisingProducts takes three Boolean
' filters.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingMedia classes implement.
  ''' </summary>
  Public Interface IAdvertisingMedia
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The medium belongs to an organization and organization unit, both stored as strings.
    ''' </summary>
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ActiveFlag() As Boolean
    Property Description() As String
    ''' <summary>
    ''' The linked product is described both by its Long ID and by its parent, code, subsystem and
    ''' short-name strings. LinkedProductInfo returns the resolved product.
    ''' </summary>
    Property LinkedProductId() As Long
    Property LinkedParentProduct() As String
    Property LinkedProductCode() As String
    Property LinkedProductSubsystem() As String
    ''' <summary>
    ''' The media type, media class, invoice rule and classified-ad sale unit each come as an
    ''' ICode/String pair.
    ''' </summary>
    Property MediaTypeCode() As CALNENIX.API.Core.ICode
    Property MediaTypeCodeString() As String
    Property MediaClassCode() As CALNENIX.API.Core.ICode
    Property MediaClassCodeString() As String
    Property InvoiceRuleCode() As CALNENIX.API.Core.ICode
    Property InvoiceRuleCodeString() As String
    Property AvailableToInvoiceDate() As Date
    Property PublisherMasterCustomerId() As String
    Property PublisherSubCustomerId() As Integer
    ''' <summary>
    ''' The audit fields and ConcurrencyId are get-only.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property LinkedProductShortName() As String
    Property RequiresContractFlag() As Boolean
    ReadOnly Property ContractMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList
    ReadOnly Property Contacts() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaContacts
    Property MediaCode() As String
    ReadOnly Property LinkedProductInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property PublisherInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property OrdersRelatedToThisMediaInfo() As CALNENIX.API.OrderInfo.IOrderDetails
    ''' <summary>
    ''' These two settable flags sit alongside the product-fetch members; their effect depends on
    ''' the implementing class.
    ''' </summary>
    Property IsAdvProductToBeFetchedActive() As Boolean
    Property IsProductToBeFetchedNotExpired() As Boolean
    ReadOnly Property AdvertisingProductsInfo() As CALNENIX.API.ProductInfo.IProducts
    Property AutoAddToNewContractFlag() As Boolean
    ''' <summary>
    ''' Five settable due dates are kept per medium: space close, digital file, art, copy and
    ''' camera-ready.
    ''' </summary>
    Property AdSpaceCloseDate() As Date
    Property DigitalFileDueDate() As Date
    Property ArtDueDate() As Date
    Property CopyDueDate() As Date
    Property CameraReadyDueDate() As Date
    ''' <summary>
    ''' The stored page counts are Integer, but the Calculated counterparts below are Decimal, so
    ''' computed values can hold fractions.
    ''' </summary>
    Property Pages() As Integer
    Property StartPage() As Integer
    Property AdvertisingPages() As Integer
    Property DaysBeforeStartWebAdMaterialDue() As Integer
    Property AdvertisingDisplayAdPages() As Integer
    Property AdvertisingClassifiedAdPages() As Integer
    Property InternetMediaFlag() As Boolean
    ReadOnly Property SubscriptionIssues() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssues
    ReadOnly Property AdvertisingMediaPurchaseAnalysis() As CALNENIX.API.Core.IPurchaseAnalysis
    ''' <summary>
    ''' AdvertisingPercent and CalculatedAdvertisingPercent are both Decimal and both get-only.
    ''' </summary>
    ReadOnly Property AdvertisingPercent() As Decimal
    ReadOnly Property AdvertisingProducts() As CALNENIX.API.ProductInfo.IProducts
    ''' <summary>
    ''' The classified ad units per page value is a Long, and its sale unit is code-backed.
    ''' </summary>
    Property ClassifiedAdUnitsPerPage() As Long
    Property ClassifiedAdSaleUnitCode() As CALNENIX.API.Core.ICode
    Property ClassifiedAdSaleUnitCodeString() As String
    ReadOnly Property AdvertisingProductQuantityByIssueViewList() As CALNENIX.API.AdvertisingInfo.IAdvertisingProductQuantityByIssueViewList
    ReadOnly Property AdvMediaAdPagesViewList() As CALNENIX.API.AdvertisingInfo.IAdvMediaAdvertisingPagesViewList
    ''' <summary>
    ''' The calculated page and percent values are get-only. Each sits beside a stored value of the
    ''' same name without the Calculated prefix.
    ''' </summary>
    ReadOnly Property CalculatedClassifiedAdPages() As Decimal
    ReadOnly Property CalculatedDisplayAdPages() As Decimal
    ReadOnly Property CalculatedAdvertisingPages() As Decimal
    ReadOnly Property CalculatedAdvertisingPercent() As Decimal
    ReadOnly Property SubIssueAdvAdPagesViewList() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssueAdvertisingAdPagesViewList
    ''' <summary>
    ''' The three overloads differ by what comes before Type: nothing, a cycle range, or an issue
    ''' date with a supplement sequence. The results are read through
    ''' AdvertisingMediaPurchaseAnalysis.
    ''' </summary>
    Overloads Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(Type As String)
    ''' <summary>
    ''' CycleEndDate comes before CycleBeginDate, so callers passing the dates positionally must
    ''' supply the end date first.
    ''' </summary>
    Overloads Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(CycleEndDate As Date, CycleBeginDate As Date, Type As String)
    Overloads Sub AssignValuesForAdvertisingMediaPurchaseAnalysis(IssueDate As Date, SupplementSeq As Long, Type As String)
    ''' <summary>
    ''' Takes three Booleans in the order active, valid, expired. Each is a separate switch rather
    ''' than a combined mode value.
    ''' </summary>
    Sub GetAdevertisingProducts(boolActive As Boolean, boolValid As Boolean, boolExpired As Boolean)
  End Interface
End Namespace
