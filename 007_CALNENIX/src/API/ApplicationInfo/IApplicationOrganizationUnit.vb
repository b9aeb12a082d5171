' Contract for an organization-unit business object, the widest in this namespace. It carries unit
' keys and settings, many read-only child objects and collections reached from the unit, and
' operations that copy setup, upload transcript data and compute giving analyses. Settings are
' mostly flags, account strings and ICode values, many with a String twin. VB.NET requires every
' implementing class to provide every member, so any addition or signature change here must be
' matched in each implementation. A change to an overload set can also silently redirect existing
' calls.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnit classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnit
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are both plain Strings, so the compiler cannot catch
    ''' them if they are passed in swapped order. The same pair recurs in the sibling interfaces.
    ''' </summary>
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property OrganizationUnitName() As String
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' These five account settings are free Strings, and nothing at the interface level ties their
    ''' format to the organization's GLAccountMask.
    ''' </summary>
    Property PayableAccount() As String
    Property UnappliedReceiptAccount() As String
    Property ReceiptTransferAccount() As String
    Property CurrencyCorrelationAccount() As String
    Property UnearnedIncomeAccount() As String
    Property CreateBusinessObjectEnvironment() As Boolean
    ''' <summary>
    ''' Each ship-via ICode here is followed by a String property with the same stem. A new
    ''' code-valued setting should keep that pairing so it matches the existing members.
    ''' </summary>
    Property InternalDomesticShipVia() As CALNENIX.API.Core.ICode
    Property InternalDomesticShipViaString() As String
    Property InternalForeignShipVia() As CALNENIX.API.Core.ICode
    Property InternalForeignShipViaString() As String
    Property WebDomesticShipVia() As CALNENIX.API.Core.ICode
    Property WebDomesticShipViaString() As String
    Property WebForeignShipVia() As CALNENIX.API.Core.ICode
    Property WebForeignShipViaString() As String
    Property ShippingCalculationCode() As CALNENIX.API.Core.ICode
    Property ShippingCalculationCodeString() As String
    Property GSTNumber() As String
    Property ClosestWarehouseFlag() As Boolean
    Property UseActivityFlag() As Boolean
    Property UseNotificationFlag() As Boolean
    ''' <summary>
    ''' ImageId is a Long. ApplicationImages and ApplicationImage further down each return a single
    ''' IApplicationImage.
    ''' </summary>
    Property ImageId() As Long
    ''' <summary>
    ''' The audit and concurrency members are ReadOnly, so callers of this interface can read them
    ''' but never assign them. DateTime here and Date in the sibling interfaces are the same .NET
    ''' type.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property SoftCreditToSolicitorFlag() As Boolean
    Property RecalculateCostFlag() As Boolean
    Property DirectInventoryUpdateFlag() As Boolean
    ''' <summary>
    ''' MasterCustomerId is a String and SubCustomerId an Integer. The same pair of types appears in
    ''' the ComputeFundGivingAnalysis and AssignValuesForPriceSummary overloads.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' DefaultFinancialAnalysis is typed Integer rather than ICode.
    ''' </summary>
    Property DefaultFinancialAnalysis() As Integer
    ''' <summary>
    ''' From here, most members are ReadOnly references to child objects or collections typed in
    ''' other namespaces, so callers cannot replace the reference through this interface.
    ''' </summary>
    ReadOnly Property BusinessCardSetup() As CALNENIX.API.ApplicationInfo.IApplicationBusinessCardSetup
    ReadOnly Property EventControls() As CALNENIX.API.ApplicationInfo.IApplicationEventControls
    ReadOnly Property Certifications() As CALNENIX.API.CertificationInfo.ICertifications
    ReadOnly Property GLARAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLARAccountPairs
    ReadOnly Property GLCashAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLCashAccounts
    ''' <summary>
    ''' IApplicationOrganization also declares GLCompanies with the same IGLCompanies return type,
    ''' so both the organization level and the unit level expose it.
    ''' </summary>
    ReadOnly Property GLCompanies() As CALNENIX.API.GeneralLedgerInfo.IGLCompanies
    ReadOnly Property GLProductAccountDefaults() As CALNENIX.API.GeneralLedgerInfo.IGLProductAccountDefaults
    ReadOnly Property GLRevenueAccountPairs() As CALNENIX.API.GeneralLedgerInfo.IGLRevenueAccountPairs
    ReadOnly Property GLShippingAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLShippingAccounts
    ReadOnly Property GLSystemAccounts() As CALNENIX.API.GeneralLedgerInfo.IGLSystemAccounts
    ReadOnly Property FundRaisingAppeals() As CALNENIX.API.FundRaisingInfo.IFundRaisingAppeals
    ReadOnly Property FundRaisingCampaigns() As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns
    ReadOnly Property FundRaisingFunds() As CALNENIX.API.FundRaisingInfo.IFundRaisingFunds
    ReadOnly Property FundRaisingRecognitionStructures() As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures
    ReadOnly Property FundRaisingTeams() As CALNENIX.API.FundRaisingInfo.IFundRaisingTeams
    ''' <summary>
    ''' LockBoxParameter, and CallCenterParameter below, return single objects rather than
    ''' collections, unlike their neighbors.
    ''' </summary>
    ReadOnly Property LockBoxParameter() As CALNENIX.API.LockBoxInfo.ILockBoxParameter
    ReadOnly Property MembershipGroups() As CALNENIX.API.MembershipInfo.IMembershipGroups
    ReadOnly Property MarketingListMasters() As CALNENIX.API.MarketingInfo.IMarketingListMasters
    ReadOnly Property CallCenterParameter() As CALNENIX.API.CallCenterInfo.ICallCenterParameter
    ReadOnly Property CallCenterStaffAssignments() As CALNENIX.API.CallCenterInfo.ICallCenterStaffAssignments
    ReadOnly Property OrderDomesticShipCountries() As CALNENIX.API.OrderInfo.IOrderDomesticShipCountries
    ReadOnly Property OrderPurchasingGroups() As CALNENIX.API.OrderInfo.IOrderPurchasingGroups
    ReadOnly Property OrderSalesTaxes() As CALNENIX.API.OrderInfo.IOrderSalesTaxes
    ReadOnly Property OrderShippingMasters() As CALNENIX.API.OrderInfo.IOrderShippingMasters
    ReadOnly Property OrderVATTaxes() As CALNENIX.API.OrderInfo.IOrderVATTaxes
    ReadOnly Property ProductDiscounts() As CALNENIX.API.ProductInfo.IProductDiscounts
    ReadOnly Property ProductQuickPicks() As CALNENIX.API.ProductInfo.IProductQuickPicks
    ReadOnly Property RateStructures() As CALNENIX.API.ProductInfo.IRateStructures
    ReadOnly Property TranscriptCourses() As CALNENIX.API.TranscriptInfo.ITranscriptCourses
    ReadOnly Property TranscriptExams() As CALNENIX.API.TranscriptInfo.ITranscriptExams
    ''' <summary>
    ''' IncludeFooterFlag and EmailFooter are separate settable members, and the interface itself
    ''' does not tie one to the other.
    ''' </summary>
    Property IncludeFooterFlag() As Boolean
    Property EmailFooter() As String
    Property TaxShippingFlag() As Boolean
    ''' <summary>
    ''' The credit limits are Decimal, which avoids the binary rounding of floating types for
    ''' money-style values.
    ''' </summary>
    Property DefaultIndivCreditLimit() As Decimal
    Property DefaultCompCreditLimit() As Decimal
    Property CommitInventoryFlag() As Boolean
    Property CommitMeetingInventoryFlag() As Boolean
    ''' <summary>
    ''' This percent is a Decimal with no range declared at this level, so any validation belongs to
    ''' the implementation.
    ''' </summary>
    Property DefaultAdvertisingAgencyDiscPercent() As Decimal
    Property SegmentControlFlag() As Boolean
    Property WebSegmentControlFlag() As Boolean
    Property SoftCreditToHouseholdFlag() As Boolean
    ReadOnly Property AdvertisingMediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingMediaList
    ReadOnly Property EftInfoList() As CALNENIX.API.ApplicationInfo.IApplicationEftInfoList
    ReadOnly Property Broadcasts() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitBroadcasts
    ReadOnly Property SalesCommissions() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitSalesCommissions
    ReadOnly Property AdvertisingProductDefaults() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefaults
    ''' <summary>
    ''' TaxControl, TaxLevelCode and the status and credit codes below each pair an ICode property
    ''' with a String property of the same stem. Whether setting one side changes what the other
    ''' returns depends on the implementation.
    ''' </summary>
    Property TaxControl() As CALNENIX.API.Core.ICode
    Property TaxControlString() As String
    ''' <summary>
    ''' ApplicationImages is plural in name but returns one IApplicationImage, the same type as
    ''' ApplicationImage further down.
    ''' </summary>
    ReadOnly Property ApplicationImages() As CALNENIX.API.ApplicationInfo.IApplicationImage
    ReadOnly Property CreditCardReqAnswers() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers
    ReadOnly Property CustomerActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ReadOnly Property CustomerAPVendors() As CALNENIX.API.CustomerInfo.ICustomerAPVendors
    ReadOnly Property CustomerCreditCards() As CALNENIX.API.CustomerInfo.ICustomerCreditCards
    ReadOnly Property CustomerCreditInfoList() As CALNENIX.API.CustomerInfo.ICustomerCreditInfoList
    ReadOnly Property CustomerCurrentMembershipInfoList() As CALNENIX.API.CustomerInfo.ICustomerCurrentMembershipInfoList
    ReadOnly Property Customers() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property ARBatches() As CALNENIX.API.AccountingInfo.IARBatches
    ReadOnly Property ARTransactions() As CALNENIX.API.AccountingInfo.IARTransactions
    ReadOnly Property ARVouchers() As CALNENIX.API.AccountingInfo.IARVouchers
    ReadOnly Property LockBoxMapMasters() As CALNENIX.API.LockBoxInfo.ILockBoxMapMasters
    ReadOnly Property MembershipCounts() As CALNENIX.API.MembershipInfo.IMembershipCounts
    ReadOnly Property MembershipDuesSchedules() As CALNENIX.API.MembershipInfo.IMembershipDuesSchedules
    ReadOnly Property MembershipDuesScheduleDetails() As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetails
    ReadOnly Property MarketingMarketMasters() As CALNENIX.API.MarketingInfo.IMarketingMarketMasters
    ReadOnly Property OrderSalesRepCustomers() As CALNENIX.API.OrderInfo.IOrderSalesRepCustomers
    ReadOnly Property OrderMasters() As CALNENIX.API.OrderInfo.IOrderMasters
    ReadOnly Property Products() As CALNENIX.API.ProductInfo.IProducts
    ReadOnly Property ProductWarehouses() As CALNENIX.API.ProductInfo.IProductWarehouses
    ReadOnly Property SecurityUsers() As CALNENIX.API.SecurityInfo.ISecurityUsers
    ReadOnly Property SecurityUserGroups() As CALNENIX.API.SecurityInfo.ISecurityUserGroups
    ReadOnly Property TranscriptCustomerControls() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerControls
    ReadOnly Property TranscriptCustomerTranscripts() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
    ReadOnly Property TranscriptPrograms() As CALNENIX.API.TranscriptInfo.ITranscriptPrograms
    ReadOnly Property ReportingRunDates() As CALNENIX.API.ReportingInfo.IReportingRunDates
    ReadOnly Property ReportingUserSetupList() As CALNENIX.API.ReportingInfo.IReportingUserSetupList
    ReadOnly Property ExhibitionCustomerValues() As CALNENIX.API.ExhibitionInfo.IExhibitionCustomerValues
    ReadOnly Property ExhibitionSpaceCredits() As CALNENIX.API.ExhibitionInfo.IExhibitionSpaceCredits
    Property TaxLevelCode() As CALNENIX.API.Core.ICode
    Property TaxLevelCodeString() As String
    ''' <summary>
    ''' Each default status code from here through DefaultAdvertisingStatusCode follows the
    ''' ICode-plus-String pattern. BillMePurchaseOrderRequiredFlag is the only plain Boolean in this
    ''' run.
    ''' </summary>
    Property DefaultBillMeStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultBillMeStatusCodeString() As String
    Property BillMePurchaseOrderRequiredFlag() As Boolean
    Property DefaultSubStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultSubStatusCodeString() As String
    Property DefaultMscStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultMscStatusCodeString() As String
    Property DefaultMembershipStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultMembershipStatusCodeString() As String
    Property DefaultMeetingStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultMeetingStatusCodeString() As String
    Property DefaultInventoryStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultInventoryStatusCodeString() As String
    Property DefaultFundRaisingStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultFundRaisingStatusCodeString() As String
    Property DefaultFacilityStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultFacilityStatusCodeString() As String
    Property DefaultExhibitionStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultExhibitionStatusCodeString() As String
    Property DefaultCertificationStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultCertificationStatusCodeString() As String
    Property DefaultAdvertisingStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultAdvertisingStatusCodeString() As String
    Property GrantHardCreditCode() As CALNENIX.API.Core.ICode
    Property GrantHardCreditCodeString() As String
    Property GrantSoftCreditCode() As CALNENIX.API.Core.ICode
    Property GrantSoftCreditCodeString() As String
    Property NonPledgeCreditCode() As CALNENIX.API.Core.ICode
    Property NonPledgeCreditCodeString() As String
    Property PledgeCreditCode() As CALNENIX.API.Core.ICode
    Property PledgeCreditCodeString() As String
    ''' <summary>
    ''' CustomerNameInfo returns a single ICustomer, unlike Customers above, which returns the
    ''' ICustomers collection.
    ''' </summary>
    ReadOnly Property CustomerNameInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Addresses() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnitAddresses
    Property DefaultECDStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultECDStatusCodeString() As String
    ReadOnly Property ReceiptTypes() As CALNENIX.API.AccountingInfo.IARReceiptTypes
    ''' <summary>
    ''' NewCustomerTranscriptInfo returns the same ITranscriptCustomerTranscripts type as
    ''' TranscriptCustomerTranscripts above, under a separate member.
    ''' </summary>
    ReadOnly Property NewCustomerTranscriptInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts
    ReadOnly Property UserOrganization() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMember
    ReadOnly Property NewTranscriptUpload() As CALNENIX.API.TranscriptInfo.ITranscriptUploads
    ''' <summary>
    ''' CECreditTypeCodeList is an ICodeList rather than a single ICode.
    ''' </summary>
    ReadOnly Property CECreditTypeCodeList() As CALNENIX.API.Core.ICodeList
    ''' <summary>
    ''' UploadBatchId is a String, whereas the upload methods further down take the batch id as an
    ''' Integer. Callers moving a value between them must convert it.
    ''' </summary>
    Property UploadBatchId() As String
    ReadOnly Property TranscriptCETypeMappingInfo() As CALNENIX.API.TranscriptInfo.ITranscriptCETypeMappings
    Property MemberDonationHardCreditCode() As CALNENIX.API.Core.ICode
    Property MemberDonationHardCreditCodeString() As String
    Property MemberDonationSoftCreditCode() As CALNENIX.API.Core.ICode
    Property MemberDonationSoftCreditCodeString() As String
    Property AutoCreateMatchingGiftPledgeFlag() As Boolean
    Property MatchingGiftCreationCode() As CALNENIX.API.Core.ICode
    Property MatchingGiftCreationCodeString() As String
    ReadOnly Property PriceSummary() As CALNENIX.API.Core.IPriceSummary
    ''' <summary>
    ''' IsADVProdTypeDefaultExisting and DefaultBadgeId are ReadOnly scalars, so their values can
    ''' come only from the implementation.
    ''' </summary>
    ReadOnly Property IsADVProdTypeDefaultExisting() As Boolean
    ''' <summary>
    ''' PublisherStatementEndMonth is a plain Integer, and the interface puts no range on it.
    ''' </summary>
    Property PublisherStatementEndMonth() As Integer
    ReadOnly Property SubscriptionAuditHistoryInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditHistories
    ReadOnly Property BPAExportViewList() As CALNENIX.API.MiscellaneousInfo.IBPAExportViewList
    ReadOnly Property ApplicationImage() As CALNENIX.API.ApplicationInfo.IApplicationImage
    Property DonorTimeFrameCode() As CALNENIX.API.Core.ICode
    Property DonorTimeFrameCodeString() As String
    ''' <summary>
    ''' MajorDonorThresholdAmount is a Decimal. The three Include flags after it are independent
    ''' settable Booleans.
    ''' </summary>
    Property MajorDonorThresholdAmount() As Decimal
    Property IncludeSoftCreditsInDonorClassFlag() As Boolean
    Property IncludePledgesInDonorGivingClassFlag() As Boolean
    Property IncludePlannedGivingInDonorGivingClassFlag() As Boolean
    Property AutoAssignSalesTerritoryFlag() As Boolean
    Property AddressTerritorySourceCode() As CALNENIX.API.Core.ICode
    Property AddressTerritorySourceCodeString() As String
    Property SalesTerritoryCustomerTypeCode() As CALNENIX.API.Core.ICode
    Property SalesTerritoryCustomerTypeCodeString() As String
    Property SalesCalculationMethodCode() As CALNENIX.API.Core.ICode
    Property SalesCalculationMethodCodeString() As String
    Property NetSalesSubtractsCouponAmountFlag() As Boolean
    ReadOnly Property WebProductListing() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
    ReadOnly Property AbstractReviewProcessBases() As CALNENIX.API.AbstractInfo.IAbstractReviewProcessBases
    ''' <summary>
    ''' OrganizationInfo leads back from the unit to an IApplicationOrganization, the contract
    ''' declared in the sibling file.
    ''' </summary>
    ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
    ReadOnly Property FundEventAccounts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventAccounts
    ReadOnly Property FundRaisingEventMasters() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMasters
    ReadOnly Property EventTeamLinkView() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinkViewList
    ''' <summary>
    ''' MarketingListCode is a String. MarketingListDetails is settable, unlike most
    ''' collection-typed members here, so callers may replace the whole list object.
    ''' </summary>
    Property MarketingListCode() As String
    Property MarketingListDetails() As CALNENIX.API.MarketingInfo.IMarketingListDetails
    ReadOnly Property AuctionItems() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItemViewList
    ReadOnly Property EventDefaultMaps() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDefaultMaps
    Property DefaultPackageStatusCode() As CALNENIX.API.Core.ICode
    Property DefaultPackageStatusCodeString() As String
    Property SubAuditPersonalQuestion() As String
    ''' <summary>
    ''' These two thresholds are Integers, with no range stated at this level.
    ''' </summary>
    Property DefaultMeetingLimitedSeatsThreshold() As Integer
    Property DefaultInventoryLimitedQuantityThreshold() As Integer
    Property DefaultInventoryWebDisplayOutOfStockFlag() As Boolean
    ReadOnly Property ApplicationQuestions() As CALNENIX.API.ApplicationInfo.IApplicationQuestions
    ReadOnly Property Badges() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigMasters
    ReadOnly Property DefaultBadgeId() As Long
    ''' <summary>
    ''' Twelve independent settable Boolean flags follow, one for each suffix from CRT to PCK.
    ''' Adding another suffix means adding a new member to every implementation.
    ''' </summary>
    Property CalculateDiscountForCRT() As Boolean
    Property CalculateDiscountForMBR() As Boolean
    Property CalculateDiscountForMISC() As Boolean
    Property CalculateDiscountForMTG() As Boolean
    Property CalculateDiscountForSUB() As Boolean
    Property CalculateDiscountForTRN() As Boolean
    Property CalculateDiscountForXBT() As Boolean
    Property CalculateDiscountForADV() As Boolean
    Property CalculateDiscountForECD() As Boolean
    Property CalculateDiscountForFAC() As Boolean
    Property CalculateDiscountForINV() As Boolean
    Property CalculateDiscountForPCK() As Boolean
    Property DefaultPurchasingGroupBillShipCode() As CALNENIX.API.Core.ICode
    Property DefaultPurchasingGroupBillShipCodeString() As String
    Property OrganizationWebsiteURL() As String
    Property UseFreeShippingFlag() As Boolean
    Property FreeShippingOnlineOnly() As Boolean
    Property FreeShippingDomesticOnly() As Boolean
    Property FreeShippingDomesticShipViaDescription() As String
    Property FreeShippingInternationalShipViaDescription() As String
    ReadOnly Property FreeShippingPromotionTextList() As CALNENIX.API.OrderInfo.IOrderFreeShippingTextList
    ''' <summary>
    ''' MaxYearsOutToCreateRepeatingMeetings, and EFT681ResultWaitDays below, are Integers with no
    ''' bound declared here.
    ''' </summary>
    Property MaxYearsOutToCreateRepeatingMeetings() As Integer
    ''' <summary>
    ''' This is a settable Long, separate from AddMeetingGenericCalenderImage and
    ''' DeleteMeetingGenericCalenderImage at the end of the interface.
    ''' </summary>
    Property MeetingGenericCalenderImageResourceId() As Long
    ReadOnly Property MeetingResourceInfo() As CALNENIX.API.ApplicationInfo.IApplicationResource
    Property EFT681ResultWaitDays() As Integer
    ''' <summary>
    ''' UpdateBOOrgUnit takes no arguments and returns nothing, so callers see its effect only
    ''' through side effects.
    ''' </summary>
    Sub UpdateBOOrgUnit()
    ''' <summary>
    ''' SetCurrentECommerceBatch returns an IARBatches collection, the same type as ARBatches above,
    ''' rather than a single batch.
    ''' </summary>
    Function SetCurrentECommerceBatch() As CALNENIX.API.AccountingInfo.IARBatches
    ''' <summary>
    ''' CopyTrsUserSetup takes only an application String. CopyNotificationSetup has a no-argument
    ''' overload and another that takes an event code and a subsystem.
    ''' </summary>
    Sub CopyTrsUserSetup(Application As String)
    Overloads Sub CopyNotificationSetup()
    Overloads Sub CopyNotificationSetup(EventCode As String, SubSystem As String)
    Sub CopyAdvSetup()
    ''' <summary>
    ''' CreateTranscriptFromUploadData, UploadASCIIFile and ValidateUploadData share the run of
    ''' batch id, CE credit type, Decimal credits and credit date, and each reports through a
    ''' Boolean. Here the repeat-transcript choice is passed as a String, not a Boolean.
    ''' </summary>
    Function CreateTranscriptFromUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, pstrIncludeRepeatTranscript As String) As Boolean
    ''' <summary>
    ''' RefreshTranscriptUpload takes no arguments and, like the methods beside it, returns a
    ''' Boolean.
    ''' </summary>
    Function RefreshTranscriptUpload() As Boolean
    ''' <summary>
    ''' UploadASCIIFile puts a file name in front of the shared parameter run and an ad hoc
    ''' description after it.
    ''' </summary>
    Function UploadASCIIFile(pstrFileName As String, pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date, pstrAdHocDescr As String) As Boolean
    Function ValidateUploadData(pintUploadBatchId As Integer, pstrCECreditType As String, pdecCECredits As Decimal, pdtCECreditDate As Date) As Boolean
    Function GetJobID() As Long
    ''' <summary>
    ''' ComputeFundGivingAnalysis has five overloads, all returning a DataTable. The fourth-position
    ''' String is Caller in the four- and six-argument forms but MasterCustomerId in the
    ''' five-argument form, so binding depends only on argument count. For example, a call with
    ''' (True, type, filter, "X") binds "X" as Caller, while adding an Integer fifth argument binds
    ''' "X" as MasterCustomerId.
    ''' </summary>
    Overloads Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String, Filter As String) As DataTable
    Overloads Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String, Filter As String, MasterCustomerId As String, SubCustomerId As Integer) As DataTable
    Overloads Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String, Filter As String, Caller As String, MasterCustomerId As String, SubCustomerId As Integer) As DataTable
    ''' <summary>
    ''' Every AssignValuesForPriceSummary overload begins with line status, a start date and an end
    ''' date, and the argument count picks the rest. Four arguments take a Long Id, five take an
    ''' order number and a type, and seven take customer keys, a label name and a type.
    ''' </summary>
    Overloads Sub AssignValuesForPriceSummary(LineStatus As String, StartDate As Date, EndDate As Date, MasterCustomerID As String, SubCustomerId As Integer, LabelName As String, Type As String)
    Overloads Sub AssignValuesForPriceSummary(LineStatus As String, StartDate As Date, EndDate As Date, Id As Long)
    Overloads Sub AssignValuesForPriceSummary(LineStatus As String, StartDate As Date, Enddate As Date, OrderNo As String, Type As String)
    Sub SynchronizeAdvertisingProductDefaults()
    Overloads Function ComputeFundGivingAnalysis(AddCustomerInfo As Boolean, AnalysisType As String, Filter As String, Caller As String) As DataTable
    ''' <summary>
    ''' This overload drops the Boolean and the analysis type and leads with a household id, so a
    ''' call with two Strings can bind only here.
    ''' </summary>
    Overloads Function ComputeFundGivingAnalysis(HouseholdID As String, Filter As String) As DataTable
    ''' <summary>
    ''' All four arguments are Strings in source-then-target order, so swapping source and target
    ''' compiles without complaint.
    ''' </summary>
    Sub CopyDefaultBadgeConfiguration(SourceOrg As String, SourceOrgUnit As String, TargetOrg As String, TargetOrgUnit As String)
    ''' <summary>
    ''' AddMeetingGenericCalenderImage takes a file path, while DeleteMeetingGenericCalenderImage
    ''' takes no arguments.
    ''' </summary>
    Sub AddMeetingGenericCalenderImage(FilePath As String)
    Sub DeleteMeetingGenericCalenderImage()
  End Interface
End Namespace
