' Describes a procured fundraising item: its value, quantities, certificate and image settings,
' links to an event master, detail and task, and its contacts, details and credits. The receipt,
' adjustment and transfer methods take no date, quantity or location arguments, so the settable
' transaction fields are the only inputs this contract offers them. The allocated and available
' credit figures are read-only, and RefreshAllocatedCredit is the only member named for them.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurement classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurement
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProcurementId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property ProcurementName() As String
    Property Description() As String
    Property Restriction() As String
    Property FairMarketValue() As Decimal
    ''' <summary>
    ''' Stored quantities are Long, while TransactionQuantity and ReceiptQuantity below are Decimal,
    ''' so moving values between them needs a conversion.
    ''' </summary>
    Property ProcuredQuantity() As Long
    Property AvailableQuantity() As Long
    Property CertificateFlag() As Boolean
    Property CreateCertificateFlag() As Boolean
    Property CertificateExpirationDate() As Date
    Property ImageUrl() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Contacts() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementContacts
    ReadOnly Property Details() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementDetails
    Property IsFileUploadRequired() As Boolean
    Property FilePath() As String
    Property PromisedQuantity() As Long
    Property IsImageFileDeleteRequired() As Boolean
    Property ImageNameToDelete() As String
    Property FundRaisingEventTaskId() As Long
    ReadOnly Property EventTaskInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTask
    ReadOnly Property IsReceivedFromDonor() As Boolean
    Property TangibleFlag() As Boolean
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Property FundRaisingEventDetailId() As Long
    ReadOnly Property IsQuantityAvailable() As Boolean
    ''' <summary>
    ''' Each location here is a Long id paired with a read-only name property.
    ''' </summary>
    Property ReceiptLocation() As Long
    ReadOnly Property ReceiptLocationName() As String
    Property SourceTransferLocation() As Long
    Property DestinationTransferLocation() As Long
    ReadOnly Property DestinationTransferLocationName() As String
    ReadOnly Property SourceTransferLocationName() As String
    Property AdjustmentLocation() As Long
    ReadOnly Property AdjustmentLocationName() As String
    Property TransactionDate() As Date
    Property TransactionQuantity() As Decimal
    Property ReceiptQuantity() As Decimal
    Property AdjustmentReasonCodeValue() As String
    Property AdjustmentComment() As String
    Property AutoCreateReceipt() As Boolean
    ''' <summary>
    ''' Double, unlike the Decimal FairMarketValue, so arithmetic mixing the two needs an explicit
    ''' conversion.
    ''' </summary>
    ReadOnly Property TotalValue() As Double
    ReadOnly Property AllocatedCreditPercent() As Decimal
    ReadOnly Property AvailableCreditPercent() As Decimal
    ReadOnly Property AllocatedCreditAmount() As Decimal
    ReadOnly Property AvailableCreditAmount() As Decimal
    Property ApprovedFlag() As Boolean
    Property ActiveFlag() As Boolean
    Property PrimarySearchGroup() As String
    ReadOnly Property ProcurementCredits() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementCredits
    Property FundRaisingEventMasterId() As Long
    ReadOnly Property EventMasterInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    Property ProcurementStatusCode() As CALNENIX.API.Core.ICode
    Property PromisedDate() As Date
    Property ProcurementTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Returns an untyped ArrayList, so callers have to cast its elements.
    ''' </summary>
    Function GetProcurementLocations() As ArrayList
    ''' <summary>
    ''' The flag is its only argument, and it reports its outcome as a Boolean, as do the
    ''' adjustment, transfer and copy methods below.
    ''' </summary>
    Function CreateReceipt(IsReceiptAfterTransfer As Boolean) As Boolean
    Function CreateAdjustment() As Boolean
    Function CreateTransfer() As Boolean
    ''' <summary>
    ''' Takes the source procurement's id as a Long, the same type as FundRaisingProcurementId.
    ''' </summary>
    Function CopyProcurement(SourceProcurementId As Long) As Boolean
    Sub RefreshAllocatedCredit()
  End Interface
End Namespace
