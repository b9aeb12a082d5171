' Declares a read-only view that combines, in one object, the contract's dates, codes, frequency
' and tear-sheet values, the advertiser, bill-to and agency parties, and the fields of one
' contract-media entry with its linked product and invoicing data. Every member is ReadOnly, so
' nothing can be changed through it. Each party appears as master id, sub id, a combined
' Cusmastsubid string, a label name and a search name, so names are available as strings without
' loading ICustomer objects. Coded values come as ICode plus String pairs, though some fields have
' a different type here than on IAdvertisingContract.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingContractMediaView classes implement.
  ''' </summary>
  Public Interface IAdvertisingContractMediaView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ContractId() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property AdvertiserMasterCustomerId() As String
    ReadOnly Property AdvertiserSubCustomerId() As Integer
    ''' <summary>
    ''' AdvertiserCusmastsubid, BillCusmastsubid and AgencyCusmastsubid are single strings that sit
    ''' next to the separate master and sub id fields.
    ''' </summary>
    ReadOnly Property AdvertiserCusmastsubid() As String
    ReadOnly Property AdvertiserLabelName() As String
    ReadOnly Property AdvertiserSearchName() As String
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property BillCusmastsubid() As String
    ReadOnly Property BillLabelName() As String
    ReadOnly Property BillSearchName() As String
    ReadOnly Property AgencyMasterCustomerId() As String
    ReadOnly Property AgencySubCustomerId() As Integer
    ReadOnly Property AgencyCusmastsubid() As String
    ReadOnly Property AgencyLabelName() As String
    ReadOnly Property AgencySearchName() As String
    ReadOnly Property PONumber() As String
    ''' <summary>
    ''' Coded fields keep the ICode plus String pairing; here RateStructure's companion is
    ''' RateStructureString, matching IAdvertisingContract.
    ''' </summary>
    ReadOnly Property ContractClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ContractClassCodeString() As String
    ReadOnly Property ContractStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ContractStatusCodeString() As String
    ReadOnly Property ContractStatusDate() As Date
    ReadOnly Property EffectiveDate() As Date
    ReadOnly Property ExpirationDate() As Date
    ''' <summary>
    ''' RateCardYearCode is a plain String here, whereas IAdvertisingContract declares it as ICode
    ''' with a separate RateCardYearCodeString.
    ''' </summary>
    ReadOnly Property RateCardYearCode() As String
    ReadOnly Property RateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property RateStructureString() As String
    ReadOnly Property RateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RateCodeString() As String
    ReadOnly Property WebRateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property WebRateCodeString() As String
    ''' <summary>
    ''' These quantities and percentages are Decimal, the same types as the matching properties on
    ''' IAdvertisingContract.
    ''' </summary>
    ReadOnly Property FrequencyCommitment() As Decimal
    ReadOnly Property FrequencyStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FrequencyStatusCodeString() As String
    ReadOnly Property FrequencyRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FrequencyRuleCodeString() As String
    ReadOnly Property TearSheetAdvertiserQuantity() As Decimal
    ReadOnly Property TearSheetAgencyQuantity() As Decimal
    ReadOnly Property OverrideAgencyDiscountPercent() As Decimal
    ReadOnly Property ActualFrequency() As Decimal
    ReadOnly Property EarnedPages() As Decimal
    ''' <summary>
    ''' ContractMediaId is a single Long, so each view object carries exactly one media entry next
    ''' to its ContractId.
    ''' </summary>
    ReadOnly Property ContractMediaId() As Long
    ReadOnly Property MediaCode() As String
    ''' <summary>
    ''' MediaActiveFlag is typed as String rather than Boolean, so tests on it compare text instead
    ''' of using a Boolean condition.
    ''' </summary>
    ReadOnly Property MediaActiveFlag() As String
    ReadOnly Property MediaDescription() As String
    ''' <summary>
    ''' The linked product id, parent, code and subsystem are all strings, so the type imposes no
    ''' numeric form on any of them.
    ''' </summary>
    ReadOnly Property MediaLinkedProductId() As String
    ReadOnly Property MediaLinkedParentProduct() As String
    ReadOnly Property MediaLinkedProductCode() As String
    ReadOnly Property MediaLinkedProductSubsystem() As String
    ReadOnly Property MediaTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MediaTypeCodeString() As String
    ReadOnly Property MediaClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property MediaClassCodeString() As String
    ReadOnly Property InvoiceRuleCode() As CALNENIX.API.Core.ICode
    ReadOnly Property InvoiceRuleCodeString() As String
    ''' <summary>
    ''' AvailableToInvoiceDate is a Date value type and cannot be Nothing; a Nothing assignment in
    ''' Visual Basic would store DateTime.MinValue.
    ''' </summary>
    ReadOnly Property AvailableToInvoiceDate() As Date
  End Interface
End Namespace
