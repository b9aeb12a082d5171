' Declares a read-only view that flattens a customer's names, classification, contact permissions,
' tax identifiers, demographics, primary phone and email, and one address into a single business
' object. Every member is ReadOnly, so callers cannot change the customer through this view; only
' the implementing class supplies the values. Coded values such as class, status, gender and
' address status come back as ICode objects, while the country arrives as two plain strings.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerPrimaryInfoView classes implement.
  ''' </summary>
  Public Interface ICustomerPrimaryInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ''' <summary>
    ''' Cusmastsubid is a separate String, declared next to the MasterCustomerId String and
    ''' SubCustomerId Integer pair; this contract declares no rule that composes them.
    ''' </summary>
    ReadOnly Property Cusmastsubid() As String
    ReadOnly Property RecordType() As String
    ReadOnly Property CustomerLabelName() As String
    ReadOnly Property SearchName() As String
    ReadOnly Property NamePrefix() As String
    ReadOnly Property FirstName() As String
    ReadOnly Property MiddleName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property NameSuffix() As String
    ReadOnly Property NameCredentials() As String
    ReadOnly Property Nickname() As String
    ReadOnly Property FormalSalutation() As String
    ReadOnly Property InformalSalutation() As String
    ''' <summary>
    ''' Class and status codes are ICode objects rather than strings, unlike RecordType above.
    ''' </summary>
    ReadOnly Property CustomerClassCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CustomerStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' The six Allow flags are independent Booleans; nothing declared here ties one to another.
    ''' </summary>
    ReadOnly Property AllowFaxFlag() As Boolean
    ReadOnly Property AllowEmailFlag() As Boolean
    ReadOnly Property AllowPhoneFlag() As Boolean
    ReadOnly Property AllowLabelSalesFlag() As Boolean
    ReadOnly Property AllowSolicitationFlag() As Boolean
    ReadOnly Property AllowInternalMailFlag() As Boolean
    ReadOnly Property TaxableFlag() As Boolean
    ReadOnly Property FederalTaxId() As String
    ReadOnly Property VATId() As String
    ReadOnly Property TaxExemptId() As String
    ''' <summary>
    ''' Tax and identity numbers are exposed as plain Strings, with no format or masking declared in
    ''' this contract.
    ''' </summary>
    ReadOnly Property SSN() As String
    ReadOnly Property GenderCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' BirthDate is a non-nullable Date, so a missing birth date cannot come back as Nothing; the
    ''' implementation must return some Date value.
    ''' </summary>
    ReadOnly Property BirthDate() As Date
    ReadOnly Property EthnicityCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AnnualIncomeRangeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property JobFunctionCode() As CALNENIX.API.Core.ICode
    ReadOnly Property RevenueRangeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property StaffRangeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property FoundationFlag() As Boolean
    ReadOnly Property FundRaisingMatchingFlag() As Boolean
    ''' <summary>
    ''' The matching percent and limit are Decimals with no declared range or unit.
    ''' </summary>
    ReadOnly Property FundRaisingMatchingPercent() As Decimal
    ReadOnly Property FundRaisingMatchingLimit() As Decimal
    ReadOnly Property CanPlaceOrderFlag() As Boolean
    ReadOnly Property HomePhone() As String
    ReadOnly Property WorkPhone() As String
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryPhoneLocationCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PrimaryFax() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property PrimaryUrl() As String
    ReadOnly Property BillPrimaryEmployerFlag() As Boolean
    ReadOnly Property LastFirstName() As String
    ReadOnly Property LabelName() As String
    ReadOnly Property AddressTypeCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' CustomerAddressId is a single Long, and the scalar address fields below describe that one
    ''' address rather than a list.
    ''' </summary>
    ReadOnly Property CustomerAddressId() As Long
    ReadOnly Property FormattedDetail() As String
    ReadOnly Property CompanyName() As String
    ReadOnly Property JobTitle() As String
    ReadOnly Property MailStop() As String
    ReadOnly Property AttentionLine() As String
    ReadOnly Property PersonalLine() As String
    ReadOnly Property ShipToFlag() As Boolean
    ReadOnly Property BillToFlag() As Boolean
    ReadOnly Property ConfidentialFlag() As Boolean
    ReadOnly Property OneTimeUseFlag() As Boolean
    ReadOnly Property AddressStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property Address1() As String
    ReadOnly Property Address2() As String
    ReadOnly Property Address3() As String
    ReadOnly Property Address4() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ''' <summary>
    ''' CountryCode is a String here, while AddressTypeCode and AddressStatusCode are ICode objects.
    ''' </summary>
    ReadOnly Property CountryCode() As String
    ReadOnly Property CountryDescription() As String
    ReadOnly Property County() As String
    ReadOnly Property FormattedAddress() As String
    ReadOnly Property AddressLabel() As String
    ReadOnly Property AddressLabelReversed() As String
    ReadOnly Property DisplayAddressDetailFirstFlag() As Boolean
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
  End Interface
End Namespace
