' Declares one customer address, with the shared members inherited from IBusinessObject. It covers
' up to four street lines, city, state, postal code and country, district fields, postal and
' validation codes, coordinates and audit fields. Coded values pair an ICode with a String, and
' lookups return application records for country, state, postal code and city. Details reaches the
' address's ICustomerAddressDetails collection, and each ICustomerAddressDetail points back
' through Address. Methods rebuild formatted text, check the postal code and city, and run
' validation and geocoding, which return CDQP response messages.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddress classes implement.
  ''' </summary>
  Public Interface ICustomerAddress
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerAddressId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property Address1() As String
    Property Address2() As String
    Property Address3() As String
    Property Address4() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property CountryDescription() As String
    Property County() As String
    ''' <summary>
    ''' FormattedAddress is a settable String, as are FormattedCityStatePostal and
    ''' SFDCFormattedAddress further down. GetFormattedCityStateAndCountry, by contrast, returns its
    ''' text as a String.
    ''' </summary>
    Property FormattedAddress() As String
    Property AddressStatusCode() As CALNENIX.API.Core.ICode
    Property AddressStatusCodeString() As String
    Property OneTimeUseFlag() As Boolean
    Property PostalCarrierRoute() As String
    Property PostalDeliveryPoint() As String
    Property PostalOverrideCode() As CALNENIX.API.Core.ICode
    Property PostalOverrideCodeString() As String
    Property PostalErrorCode() As CALNENIX.API.Core.ICode
    Property PostalErrorCodeString() As String
    Property CongressionalDistrict() As String
    Property SchoolDistrict() As String
    Property CommissionDistrict() As String
    Property WardDistrict() As String
    Property AssemblyDistrict() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerAddressDetails
    ReadOnly Property Country() As CALNENIX.API.ApplicationInfo.IApplicationCountry
    ''' <summary>
    ''' CustomerAddressStructures and CustomerAddressStructuresAll share the
    ''' ICustomerAddressStructures type, so they differ only in which items they hold.
    ''' </summary>
    ReadOnly Property CustomerAddressStructures() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures
    ReadOnly Property CustomerAddressStructuresAll() As CALNENIX.API.CustomerInfo.ICustomerAddressStructures
    ''' <summary>
    ''' PostalCodeInfo and CityInfo both return IApplicationPostalCodes, while StateInfo uses
    ''' IApplicationStates and Country uses IApplicationCountry.
    ''' </summary>
    ReadOnly Property PostalCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    ReadOnly Property StateInfo() As CALNENIX.API.ApplicationInfo.IApplicationStates
    ReadOnly Property CityInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    ''' <summary>
    ''' CanEdit is a read-only Boolean property, and CanUpdateAddress below is a separate Function
    ''' with no arguments. The contract does not tie the two together.
    ''' </summary>
    ReadOnly Property CanEdit() As Boolean
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property CountryCodeString() As String
    Property ValidatedBy() As String
    Property ValidatedOn() As Date
    Property FIPSCountyNumber() As String
    Property RDICode() As CALNENIX.API.Core.ICode
    Property RDICodeString() As String
    Property USLotCode() As String
    Property USLotSequence() As String
    Property USLotHex() As String
    Property DPVStatusCode() As CALNENIX.API.Core.ICode
    Property DPVStatusCodeString() As String
    Property DPVCMRACode() As CALNENIX.API.Core.ICode
    Property DPVCMRACodeString() As String
    ''' <summary>
    ''' IsAddressValidated, ValidatedBy and ValidatedOn are all settable, so callers can write
    ''' validation state as well as read it.
    ''' </summary>
    Property IsAddressValidated() As Boolean
    Property IsAddressValidationAutoRespond() As Boolean
    ReadOnly Property AddressChangeDate() As Date
    Property IsDefaultCountryCode() As Boolean
    Property CanAddressFieldsBeMarkedRequired() As Boolean
    ''' <summary>
    ''' Latitude and Longitude are Decimal, not Double.
    ''' </summary>
    Property Latitude() As Decimal
    Property Longitude() As Decimal
    Property DPVFootnoteCode() As String
    ReadOnly Property DPVFootnote() As String
    ''' <summary>
    ''' DPVVacantFlag and DPVMailCanBeDeliveredFlag are Strings despite the Flag suffix, so compare
    ''' them as text. DPVFootnoteCode is settable, while DPVFootnote is read-only.
    ''' </summary>
    Property DPVVacantFlag() As String
    Property DPVMailCanBeDeliveredFlag() As String
    Property FormattedCityStatePostal() As String
    ReadOnly Property CustomerInformation() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AddressLocation() As CALNENIX.API.CustomerInfo.ICustomerAddressGeographicLocation
    Property SFDCFormattedAddress() As String
    Sub BuildFormattedAddress()
    ''' <summary>
    ''' ValidateAddress and GeoCodeAdddress, spelled as declared, return response types from
    ''' CALNENIX.Server.CDQP.Messages rather than Booleans, so callers inspect the returned object.
    ''' </summary>
    Function ValidateAddress() As CALNENIX.Server.CDQP.Messages.ValidateAddressResponse
    Function GeoCodeAdddress() As CALNENIX.Server.CDQP.Messages.GeoCodeAddressResponse
    ''' <summary>
    ''' IsPostalCodeValid and IsCityValid take no arguments and return Booleans.
    ''' </summary>
    Function IsPostalCodeValid() As Boolean
    Function IsCityValid() As Boolean
    Function CanUpdateAddress() As Boolean
    Function GetFormattedCityStateAndCountry() As String
  End Interface
End Namespace
