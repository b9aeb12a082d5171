Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationCountry classes implement.
  ''' </summary>
  Public Interface IApplicationCountry
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CountryCode() As String
    Property CountryDescription() As String
    Property ActiveFlag() As Boolean
    Property ValidateStateFlag() As Boolean
    Property ValidatePostalCodeFlag() As Boolean
    Property PhoneCountryCode() As String
    Property PhoneFormat() As String
    Property EuCountryFlag() As Boolean
    Property VATPrefix() As String
    Property CurrencyCode() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property States() As CALNENIX.API.ApplicationInfo.IApplicationStates
    ReadOnly Property CustomerAddresses() As CALNENIX.API.CustomerInfo.ICustomerAddresses
    ReadOnly Property ProductWarehouses() As CALNENIX.API.ProductInfo.IProductWarehouses
    ReadOnly Property PhoneStructures() As CALNENIX.API.CustomerInfo.ICustomerPhoneStructures
    Property AddressInterface() As CALNENIX.API.Core.ICode
    ReadOnly Property AddressStructures() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures
    Property ContinentCode() As String
    Property ContinentDescription() As String
    Property PrimaryLanguage() As CALNENIX.API.Core.ICode
    Property ISO2CountryCode() As String
    Property AuditContinentCode() As CALNENIX.API.Core.ICode
    Property DisplayOrder() As Integer
    Property WorldBankRegionCode() As CALNENIX.API.Core.ICode
    Function GetPhoneStructures() As CALNENIX.API.CustomerInfo.ICustomerPhoneStructures
    Function GetFormattedAddressStructure() As String
    Function GetFormattedPhoneStructure() As String
    Property PrimaryLanguageString() As String
  End Interface
End Namespace
