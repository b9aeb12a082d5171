' Declares a single advertisement business object on top of IBusinessObject, covering identity,
' owning organization and unit, advertiser and agency parties, lifecycle dates, creative-material
' details and web settings. Coded attributes come in pairs with the same stem: an ICode property
' and a String property ending in "String", so a caller can work with either form. Related data is
' reached through read-only navigation properties: contacts, files, text, order advertising
' details, and the advertiser and agency customer records. Audit stamps and ConcurrencyId can only
' be read through this interface, so callers holding it cannot change them.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the Advertisement classes implement.
  ''' </summary>
  Public Interface IAdvertisement
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AdvertisementId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CustomerAdKeyId() As String
    Property AdvertisementTypeCode() As CALNENIX.API.Core.ICode
    Property AdvertisementTypeCodeString() As String
    Property ActiveFlag() As Boolean
    Property HouseAdFlag() As Boolean
    Property PsaAdFlag() As Boolean
    ''' <summary>
    ''' Advertiser and agency are each given as a string master customer id plus an integer sub id,
    ''' the same two-part shape used for parties on IAdvertisingContract and
    ''' IAdvertisingAgencyCustomer.
    ''' </summary>
    Property AdvertiserMasterCustomerId() As String
    Property AdvertiserSubCustomerId() As Integer
    Property AgencyMasterCustomerId() As String
    Property AgencySubCustomerId() As Integer
    ''' <summary>
    ''' These dates are DateTime, a value type, so they can never be Nothing; assigning Nothing to
    ''' one in Visual Basic stores DateTime.MinValue.
    ''' </summary>
    Property ReceivedDate() As DateTime
    Property FirstUsedDate() As DateTime
    Property LastUsedDate() As DateTime
    Property DoNotDisposeRequestDate() As DateTime
    Property MaterialDisposalDate() As DateTime
    Property AdCategoryCode() As CALNENIX.API.Core.ICode
    Property AdCategoryCodeString() As String
    Property AdSearchKeyword() As String
    Property AdSubject() As String
    Property AdCaption() As String
    Property AdTagLine() As String
    Property MaterialTypeCode() As CALNENIX.API.Core.ICode
    Property MaterialTypeCodeString() As String
    Property PcMacCode() As CALNENIX.API.Core.ICode
    Property PcMacCodeString() As String
    Property CameraReadyFlag() As Boolean
    Property ApplicationTypeCode() As CALNENIX.API.Core.ICode
    Property ApplicationTypeCodeString() As String
    Property FileTypeCode() As CALNENIX.API.Core.ICode
    Property FileTypeCodeString() As String
    ''' <summary>
    ''' FileSize, ImageSize, DimensionsDescription, Fonts and BleedInstructions are free strings, so
    ''' the type enforces no unit or format on them.
    ''' </summary>
    Property FileSize() As String
    Property ImageSize() As String
    Property DimensionsDescription() As String
    Property Fonts() As String
    Property BleedInstructions() As String
    Property AdvertisingUrl() As String
    Property UnitCode() As CALNENIX.API.Core.ICode
    Property UnitCodeString() As String
    ''' <summary>
    ''' UnitQuantity is a Long, so the type alone admits zero and negative values.
    ''' </summary>
    Property UnitQuantity() As Long
    Property RequiresBlindBoxFlag() As Boolean
    Property RequiresVoiceMailFlag() As Boolean
    Property WebRichMediaDescription() As String
    Property WebAnimationCycles() As String
    ''' <summary>
    ''' Audit fields and ConcurrencyId have no setters here, so any value they hold has to come from
    ''' the implementing class.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property AdCampaign() As String
    Property MediaSectionCode() As CALNENIX.API.Core.ICode
    Property MediaSectionCodeString() As String
    ''' <summary>
    ''' These four children are ReadOnly, which stops a caller from replacing the collection or
    ''' object itself, but their contents can still change through the returned interfaces' own
    ''' setters and Add, AddNew and Remove members.
    ''' </summary>
    ReadOnly Property Contacts() As CALNENIX.API.AdvertisingInfo.IAdvertisementContacts
    ReadOnly Property Files() As CALNENIX.API.AdvertisingInfo.IAdvertisementFiles
    ''' <summary>
    ''' Here AdvertisementText returns an IAdvertisementText object, whereas the same name on
    ''' IAdvertisermentsView is a plain String; AdvText further down is a separate String property.
    ''' </summary>
    ReadOnly Property AdvertisementText() As CALNENIX.API.AdvertisingInfo.IAdvertisementText
    ReadOnly Property OrderAdvertisingDetails() As CALNENIX.API.OrderInfo.IOrderAdvertisingDetails
    Property ArtReceivedDate() As DateTime
    Property CopyReceivedDate() As DateTime
    Property CameraReadyReceivedDate() As DateTime
    Property DigitalFileReceivedDate() As DateTime
    Property Description() As String
    Property ColorKeyCode() As CALNENIX.API.Core.ICode
    Property ColorKeyCodeString() As String
    Property PageOrientationCode() As CALNENIX.API.Core.ICode
    Property PageOrientationCodeString() As String
    Property ColorKeyComments() As String
    ''' <summary>
    ''' Customer data appears in two shapes: advertising-specific records (IAdvertisingCustomer,
    ''' IAdvertisingAgencyCustomer) and general ICustomer records (AdvertiserInfo, AgencyInfo).
    ''' </summary>
    ReadOnly Property AdvertisingCustomerInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingCustomer
    ReadOnly Property AdvertisingAgencyCustomerInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingAgencyCustomer
    Property IsAdvertisementFileDeleteRequired() As Boolean
    ReadOnly Property HasAgency() As Boolean
    ReadOnly Property AdvertiserInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AgencyInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property AdvText() As String
    ''' <summary>
    ''' Reports its outcome as a Boolean, so callers should check the return value; the settable
    ''' IsAdvertisementFileDeleteRequired flag sits beside it.
    ''' </summary>
    Function DeleteServerSideAdvertisemetFile() As Boolean
  End Interface
End Namespace
