' Contract for a marketing prospect: name parts, a company link, a full address with postal and
' delivery validation codes, phones, email, job and revenue ranges, solicitation settings and
' read-only audit fields. Many coded fields come as an ICode with a String twin. Read-only
' properties reach related customers, list, mail and activity records. Its methods format the
' address and detail, build search and label names, convert the prospect to a customer, validate
' the address and print a label.
Namespace API.MarketingInfo
  ''' <summary>
  ''' The members that the MarketingProspect classes implement.
  ''' </summary>
  Public Interface IMarketingProspect
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProspectId() As String
    Property SearchName() As String
    Property LabelName() As String
    Property FirstName() As String
    Property MiddleName() As String
    Property LastName() As String
    Property CustomerClassCode() As CALNENIX.API.Core.ICode
    Property CustomerClassCodeString() As String
    Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    Property CustomerStatusCodeString() As String
    ''' <summary>
    ''' CompanyMasterCustomer and CompanySubCustomer are a String and an Integer, paired like
    ''' MasterCustomerId and SubCustomerId on IMarketingMailDetail. CompanyInfo below returns an
    ''' ICustomer.
    ''' </summary>
    Property CompanyMasterCustomer() As String
    Property CompanySubCustomer() As Integer
    Property CompanyName() As String
    Property AttentionLine() As String
    Property PersonalLine() As String
    Property JobTitle() As String
    Property MailStop() As String
    ''' <summary>
    ''' FormattedDetail can be set directly, beside the parameterless FormatDetail method declared
    ''' below.
    ''' </summary>
    Property FormattedDetail() As String
    Property Address1() As String
    Property Address2() As String
    Property Address3() As String
    Property Address4() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property CountryDescription() As String
    Property County() As String
    Property FormattedAddress() As String
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    Property AddressStatusCode() As CALNENIX.API.Core.ICode
    Property AddressStatusCodeString() As String
    Property AddressStatusChangeDate() As Date
    Property PostalCarrierRoute() As String
    Property PostalDeliveryPoint() As String
    Property PostalOverrideCode() As CALNENIX.API.Core.ICode
    Property PostalOverrideCodeString() As String
    Property PostalErrorCode() As CALNENIX.API.Core.ICode
    Property PostalErrorCodeString() As String
    Property CongressionalDistrict() As String
    Property HomePhone() As String
    Property OfficePhone() As String
    Property Fax() As String
    Property Email() As String
    Property JobFunctionCode() As CALNENIX.API.Core.ICode
    Property JobFunctionCodeString() As String
    Property RevenueRangeCode() As CALNENIX.API.Core.ICode
    Property RevenueRangeCodeString() As String
    Property Revenue() As Long
    Property StaffRangeCode() As CALNENIX.API.Core.ICode
    Property StaffRangeCodeString() As String
    Property StaffSize() As Long
    Property AllowSolicitationFlag() As Boolean
    Property SolicitationRemovalDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property Ssn() As String
    Property RecordType() As CALNENIX.API.Core.ICode
    Property RecordTypeString() As String
    Property NamePrefix() As CALNENIX.API.Core.ICode
    Property NamePrefixString() As String
    Property NameSuffix() As CALNENIX.API.Core.ICode
    Property NameSuffixString() As String
    Property NameCredentials() As String
    ReadOnly Property CompanyInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' CityInfo and PostalCodeInfo both return IApplicationPostalCodes, and StateInfo returns
    ''' IApplicationStates; all three are read-only.
    ''' </summary>
    ReadOnly Property CityInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    ReadOnly Property StateInfo() As CALNENIX.API.ApplicationInfo.IApplicationStates
    ReadOnly Property PostalCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    Property ListCode() As String
    ReadOnly Property ListCodeInfo() As CALNENIX.API.MarketingInfo.IMarketingListMaster
    ReadOnly Property AddressStructureInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures
    Property ResidentialDeliveryIndicator() As CALNENIX.API.Core.ICode
    Property ResidentialDeliveryIndicatorString() As String
    Property FIPSCountyNumber() As String
    Property USLotCode() As String
    Property USLotSequence() As String
    Property USLotHex() As String
    Property DeliveryPointValidationStatusCode() As CALNENIX.API.Core.ICode
    Property DeliveryPointValidationStatusCodeString() As String
    Property DPVCommercialMailReceivingAgencyCode() As CALNENIX.API.Core.ICode
    Property DPVCommercialMailReceivingAgencyCodeString() As String
    ''' <summary>
    ''' Returns the ICustomers collection, not the single ICustomer that CompanyInfo returns.
    ''' </summary>
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property MarketProspectActivitiesInfo() As CALNENIX.API.MarketingInfo.IMarketingProspectActivities
    ReadOnly Property MarketingListDetails() As CALNENIX.API.MarketingInfo.IMarketingListDetails
    ReadOnly Property MarketingMailDetails() As CALNENIX.API.MarketingInfo.IMarketingMailDetails
    ReadOnly Property MarketingMapMasters() As CALNENIX.API.MarketingInfo.IMarketingListMapMasters
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    Property IsAddressValidated() As Boolean
    Property IsAddressValidationAutoRespond() As Boolean
    Property OriginalSourceCode() As CALNENIX.API.Core.ICode
    Property OriginalSourceCodeString() As String
    Property DeliveryPointValidationFootnoteCode() As String
    ''' <summary>
    ''' Read-only, while DeliveryPointValidationFootnoteCode above is a settable String.
    ''' </summary>
    ReadOnly Property DeliveryPointValidationFootnote() As String
    ''' <summary>
    ''' These four Subs take no arguments and return nothing, so callers see their effect, if any,
    ''' only through this instance's properties.
    ''' </summary>
    Sub FormatAddress()
    Sub FormatDetail()
    Sub BuildSearchName()
    Sub BuildLabelName()
    ''' <summary>
    ''' Takes the prospect id and list code as arguments instead of reading ProspectId and ListCode
    ''' from the instance, and returns a String.
    ''' </summary>
    Function ConvertProspectToCustomer(ProspectID As String, ListCode As String) As String
    ''' <summary>
    ''' Returns a ValidateAddressResponse from the CALNENIX.Server.CDQP.Messages namespace, so
    ''' callers of this API member depend on that server message type.
    ''' </summary>
    Function ValidateAddress() As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse
    ''' <summary>
    ''' Takes no arguments and returns a String.
    ''' </summary>
    Function PrintLabel() As String
  End Interface
End Namespace
