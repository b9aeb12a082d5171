' Contract for the advertising details attached to one order line, keyed by OrderNumber and a
' Decimal OrderLineNumber. Most members are settable. The audit fields, OrderDate, the product
' code strings and the linked objects (ad size, advertisement, agency customer, exhibition and
' linked product) are read-only. Most coded fields appear twice, as an ICode and as a String
' property ending in CodeString. Flags such as IsParentUpdate and AllowAdDateSet are plain
' settable Booleans on the record.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderAdvertisingDetail classes implement.
  ''' </summary>
  Public Interface IOrderAdvertisingDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    ''' <summary>
    ''' This Decimal line number matches IOrderAdvertisingDetails.Fill and the AR detail view, but
    ''' not IOrderDetail.OrderLineNumber, which is Integer.
    ''' </summary>
    Property OrderLineNumber() As Decimal
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    ''' <summary>
    ''' AdTypeCode, AdSizeCode, AdColorWebmediaCode and AdPremiumPositionCode are plain Strings,
    ''' with no ICode partner, unlike the section, delivery and status codes below.
    ''' </summary>
    Property AdTypeCode() As String
    Property AdSizeCode() As String
    Property AdColorWebmediaCode() As String
    Property AdPremiumPositionCode() As String
    Property HouseAdFlag() As Boolean
    Property PsaAdFlag() As Boolean
    Property IssueSeq() As Long
    Property SupplementSeq() As Long
    Property IssueDescription() As String
    Property IssueDate() As Date
    Property LinkedProductId() As Long
    Property LinkedProductSubsystem() As String
    Property LinkedParentProduct() As String
    Property LinkedProductCode() As String
    ''' <summary>
    ''' LinkedProductTypeCode and LinkedProductTypeCodeString form the first ICode/String pair here.
    ''' Both halves are settable, so a caller can write either form.
    ''' </summary>
    Property LinkedProductTypeCode() As CALNENIX.API.Core.ICode
    Property LinkedProductTypeCodeString() As String
    Property PositionRequest() As String
    Property SpecialInstructions() As String
    Property SectionCode() As CALNENIX.API.Core.ICode
    Property SectionCodeString() As String
    Property ReaderServiceCardNumber() As String
    Property BoothNumber() As String
    Property EarnedPagePercent() As Decimal
    Property BleedInstructions() As String
    Property AdvertisementId() As Long
    Property WebDeliveryMethodCode() As CALNENIX.API.Core.ICode
    Property WebDeliveryMethodCodeString() As String
    Property RedirectUrl() As String
    Property AdvertisementText() As String
    Property AdvertisementStatusCode() As CALNENIX.API.Core.ICode
    Property AdvertisementStatusCodeString() As String
    Property NewReuseCode() As CALNENIX.API.Core.ICode
    Property NewReuseCodeString() As String
    Property SignatureDate() As Date
    Property ArtDueDate() As Date
    Property ArtReceivedDate() As Date
    Property CopyDueDate() As Date
    Property CameraReadyDueDate() As Date
    Property CameraReadyReceivedDate() As Date
    Property Comments() As String
    Property ProofSheetSentDate() As Date
    Property TearSheetSentDate() As Date
    Property AdvertiserTearSheetQuantity() As Decimal
    Property AgencyTearSheetQuantity() As Decimal
    Property InvoiceRuleCode() As CALNENIX.API.Core.ICode
    Property InvoiceRuleCodeString() As String
    Property AvailableToInvoiceDate() As Date
    ''' <summary>
    ''' The audit fields and ConcurrencyId can only be read through this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property AdvertisementTypeCode() As CALNENIX.API.Core.ICode
    Property AdvertisementTypeCodeString() As String
    Property CreditsFulfillFreqFlag() As Boolean
    Property InsertionOrderNumber() As String
    Property DigitalFileReceivedDate() As Date
    Property CopyReceivedDate() As Date
    ''' <summary>
    ''' The agency is keyed by AgencyMasterCustomerID (String) and AgencySubCustomerID (Integer).
    ''' AgencyCustomerInfo, further down, is a read-only ICustomer.
    ''' </summary>
    Property AgencyMasterCustomerID() As String
    Property AgencySubCustomerID() As Integer
    ''' <summary>
    ''' OrderDate, ProductCodeString and ProductTypeCodeString are read-only even though the
    ''' neighbouring fields are settable.
    ''' </summary>
    ReadOnly Property OrderDate() As Date
    ReadOnly Property ProductCodeString() As String
    ReadOnly Property ProductTypeCodeString() As String
    Property FrequencyCreditQuantity() As Long
    ''' <summary>
    ''' This property returns an advertising ad size object and is read-only. AdSizeCode and
    ''' AdSizePercent are the settable ad-size fields.
    ''' </summary>
    ReadOnly Property AdvertisingAdSize() As CALNENIX.API.AdvertisingInfo.IAdvertisingAdSize
    Property DirectoryName() As String
    Property DigitalFileDueDate() As Date
    Property AdSizePercent() As Decimal
    ReadOnly Property Advertisement() As CALNENIX.API.AdvertisingInfo.IAdvertisement
    Property IsParentUpdate() As Boolean
    Property AdDate() As Date
    Property PageOrientationCode() As CALNENIX.API.Core.ICode
    Property PageOrientationCodeString() As String
    Property PagePositionCode() As CALNENIX.API.Core.ICode
    Property PagePositionCodeString() As String
    ''' <summary>
    ''' ColumnConstants also declares a constant with this exact name, so any lookup by that string
    ''' depends on the spelling staying the same.
    ''' </summary>
    Property AdvertisingRateCardYearCode() As CALNENIX.API.Core.ICode
    Property AdvertisingRateCardYearCodeString() As String
    Property AllowAdDateSet() As Boolean
    Property DirectoryDescription() As String
    Property AssociatedProductTypeCode() As String
    Property MasterProductFlag() As Boolean
    ''' <summary>
    ''' StartPage and EndPage are Strings, not numbers, so comparing or ordering them numerically
    ''' needs a parse.
    ''' </summary>
    Property StartPage() As String
    Property EndPage() As String
    ReadOnly Property AgencyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property WordCount() As Long
    Property ExhibitionCode() As String
    ReadOnly Property ExhibitionInfo() As CALNENIX.API.ProductInfo.IProduct
    ReadOnly Property LinkedProductInfo() As CALNENIX.API.ProductInfo.IProduct
    Property AdvertisementDescription() As String
    ''' <summary>
    ''' LinkedSubProductId is a Long id and is settable separately from LinkedProductId.
    ''' </summary>
    Property LinkedSubProductId() As Long
  End Interface
End Namespace
