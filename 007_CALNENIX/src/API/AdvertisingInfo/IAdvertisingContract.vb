' Declares an advertising contract: its id, organization and unit, purchase order number, the
' advertiser, bill-to and agency parties, effective and expiration dates, and coded class, status,
' rate, frequency and web-rate settings. Each party is given as a string master id plus an integer
' sub id and also has a read-only ICustomer accessor. Contacts, media, order masters, sales reps,
' AR details and linked contracts are exposed as read-only collections. Contracts can be grouped
' through link ids, a primary-contract flag and two Boolean-returning methods, named for linking
' to and delinking from a group, that take the primary contract's id.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContract classes implement.
  ''' </summary>
  Public Interface IAdvertisingContract
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ContractId() As Long
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PONumber() As String
    ''' <summary>
    ''' Three parties share the same two-part key:
    ''' AdvertiserMasterCustomerId/AdvertiserSubCustomerId, BillMasterCustomerId/BillSubCustomerId
    ''' and AgencyMasterCustomerId/AgencySubCustomerId.
    ''' </summary>
    Property AdvertiserMasterCustomerId() As String
    Property AdvertiserSubCustomerId() As Integer
    Property BillMasterCustomerId() As String
    Property BillSubCustomerId() As Integer
    Property AgencyMasterCustomerId() As String
    Property AgencySubCustomerId() As Integer
    Property OverrideAgencyDiscountPercent() As Decimal
    Property EffectiveDate() As Date
    Property ExpirationDate() As Date
    ''' <summary>
    ''' String companions for some of these codes are declared at the end of the interface:
    ''' ContractStatusCodeString, FrequencyRuleCodeString, ContractBillAddressTypeCodeString,
    ''' RateCardYearCodeString, RateCodeString, RateStructureString and WebRateCodeString; the
    ''' companion for RateStructure leaves out the word Code.
    ''' </summary>
    Property ContractClassCode() As CALNENIX.API.Core.ICode
    Property ContractStatusCode() As CALNENIX.API.Core.ICode
    Property ContractStatusDate() As Date
    Property RateStructure() As CALNENIX.API.Core.ICode
    Property RateCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Frequency commitment and both tear-sheet quantities are Decimal, so fractional values can be
    ''' represented exactly.
    ''' </summary>
    Property FrequencyCommitment() As Decimal
    Property FrequencyRuleCode() As CALNENIX.API.Core.ICode
    Property WebRateCode() As CALNENIX.API.Core.ICode
    Property TearSheetAdvertiserQuantity() As Decimal
    Property TearSheetAgencyQuantity() As Decimal
    Property FrequencyStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' ActualFrequency and EarnedPages are settable Decimals, whereas CalculatedActualFrequency and
    ''' CalculatedEarnedPages are read-only Doubles; under Option Strict On, copying a calculated
    ''' value into the stored one requires an explicit CDec.
    ''' </summary>
    Property ActualFrequency() As Decimal
    Property EarnedPages() As Decimal
    ReadOnly Property Contacts() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractContacts
    ReadOnly Property MediaList() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractMediaList
    ReadOnly Property OrderMasters() As CALNENIX.API.OrderInfo.IOrderMasters
    ''' <summary>
    ''' The money totals are read-only Doubles, unlike the Decimal percentages and quantities;
    ''' because they are binary floating point, compare them with a tolerance rather than for exact
    ''' equality.
    ''' </summary>
    ReadOnly Property ContractValueInvoiced() As Double
    ReadOnly Property ContractValueUninvoiced() As Double
    ReadOnly Property TotalContractBalance() As Double
    ReadOnly Property TotalContractValue() As Double
    ReadOnly Property TotalContractReceipts() As Double
    ReadOnly Property TotalContractScheduleReceipts() As Double
    ReadOnly Property NetContractReceipts() As Double
    ReadOnly Property CalculatedActualFrequency() As Double
    ReadOnly Property AdvertiserCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AgencyCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property BillToCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property OverrideAgencyCommissionPercent() As Decimal
    Property ContractStatusReasonCode() As CALNENIX.API.Core.ICode
    Property GiveAgencyDiscountFlag() As Boolean
    Property AdvertiserCommitmentQty() As Decimal
    Property ContractBillAddressId() As Long
    Property ContractBillAddressTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' LinkedToContractId and LinkedFromContractId are plain Long ids, while LinkedContractInfo,
    ''' LinkedContracts and DesignatedPrimaryContractInfo return the related contracts as objects.
    ''' </summary>
    Property LinkedToContractId() As Long
    Property LinkedFromContractId() As Long
    Property Comments() As String
    Property MakeBillCustomerAsAgencyCustomer() As Boolean
    ReadOnly Property CalculatedEarnedPages() As Double
    ReadOnly Property LinkedContractInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
    ReadOnly Property ContractAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property SalesReps() As CALNENIX.API.AdvertisingInfo.IAdvertisingContractSalesReps
    ReadOnly Property ContractPurchaseAnalysis() As CALNENIX.API.Core.IPurchaseAnalysis
    ReadOnly Property AgencyName() As String
    Property RateCardYearCode() As CALNENIX.API.Core.ICode
    ReadOnly Property OrderAdvertisingARDetails() As CALNENIX.API.OrderInfo.IOrderAdvertisingARDetailViewList
    Property DesignatedPrimaryContract() As Boolean
    ReadOnly Property LinkedContracts() As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts
    ReadOnly Property DesignatedPrimaryContractInfo() As CALNENIX.API.AdvertisingInfo.IAdvertisingContract
    ''' <summary>
    ''' ActualTotalGroupContractsFrequency is a settable Decimal that sits beside the per-contract
    ''' ActualFrequency.
    ''' </summary>
    Property ActualTotalGroupContractsFrequency() As Decimal
    ReadOnly Property IsLinkedContractExist() As Boolean
    ReadOnly Property AdvertiserName() As String
    ''' <summary>
    ''' Both group methods take the primary contract's Long id and report only a Boolean, so callers
    ''' must check the return value to learn the outcome.
    ''' </summary>
    Function LinkContractToGroupAndSave(ByVal PrimaryContractId As Long) As Boolean
    Function DeLinkContractFromGroupAndSave(ByVal PrimaryContractId As Long) As Boolean
    ''' <summary>
    ''' The square brackets only escape these identifiers, none of which is a reserved word, so
    ''' callers write them without brackets; the empty parentheses on some of them make no
    ''' difference either.
    ''' </summary>
    Property [ContractStatusCodeString] As String
    Property [FrequencyRuleCodeString] As String
    Property [ContractBillAddressTypeCodeString]() As String
    Property [RateCardYearCodeString]() As String
    Property [RateCodeString]() As String
    Property [RateStructureString]() As String
    Property [WebRateCodeString]() As String
  End Interface
End Namespace
