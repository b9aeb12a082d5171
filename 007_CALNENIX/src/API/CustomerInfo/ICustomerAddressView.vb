' Read-only projection of a customer address that combines name lines, formatted text, usage
' flags, status, seasonal dates, postal-routing data, district fields and owner identifiers, with
' a link back to the owning ICustomer. Only WebMobileDirectory can be written through this
' interface; every other member has a getter only.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerAddressView classes implement.
  ''' </summary>
  Public Interface ICustomerAddressView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property CustomerAddressId() As Long
    ReadOnly Property AddressTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PrioritySeq() As Integer
    ReadOnly Property LabelName() As String
    ReadOnly Property CompanyName() As String
    ReadOnly Property AttentionLine() As String
    ReadOnly Property PersonalLine() As String
    ReadOnly Property JobTitle() As String
    ReadOnly Property MailStop() As String
    ReadOnly Property AddressLabel() As String
    ReadOnly Property FormattedDetail() As String
    ReadOnly Property FormattedAddress() As String
    ReadOnly Property APFlag() As Boolean
    ReadOnly Property ShipToFlag() As Boolean
    ReadOnly Property BillToFlag() As Boolean
    ReadOnly Property DirectoryFlag() As Boolean
    ReadOnly Property ConfidentialFlag() As Boolean
    ''' <summary>
    ''' Decimal rather than the Integer used by PrioritySeq, so fractional priorities can be
    ''' represented.
    ''' </summary>
    ReadOnly Property DirectoryPriority() As Decimal
    ReadOnly Property AddressStatusCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' Date values cannot be Nothing, so when no date applies an implementation still has to return
    ''' some Date value.
    ''' </summary>
    ReadOnly Property AddressStatusChangeDate() As Date
    ReadOnly Property RecurFlag() As Boolean
    ReadOnly Property SeasonalStartDate() As Date
    ReadOnly Property SeasonalEndDate() As Date
    ReadOnly Property OneTimeUseFlag() As Boolean
    ReadOnly Property OneTimeUseOrderNumber() As String
    ReadOnly Property Address1() As String
    ReadOnly Property Address2() As String
    ReadOnly Property Address3() As String
    ReadOnly Property Address4() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property CountryCode() As String
    ReadOnly Property CountryDescription() As String
    ReadOnly Property County() As String
    ReadOnly Property PostalCarrierRoute() As String
    ReadOnly Property PostalDeliveryPoint() As String
    ReadOnly Property PostalOverrideCode() As CALNENIX.API.Core.ICode
    ReadOnly Property PostalErrorCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CongressionalDistrict() As String
    ReadOnly Property SchoolDistrict() As String
    ReadOnly Property CommissionDistrict() As String
    ReadOnly Property WardDistrict() As String
    ReadOnly Property AssemblyDistrict() As String
    ''' <summary>
    ''' Both owner identifiers are String, while SubCustomerId is Integer, so comparing them needs a
    ''' conversion.
    ''' </summary>
    ReadOnly Property OwnerMasterCustomer() As String
    ReadOnly Property OwnerSubCustomer() As String
    ''' <summary>
    ''' Navigates from the view to the full customer object.
    ''' </summary>
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' The only settable member of this interface.
    ''' </summary>
    Property WebMobileDirectory() As Boolean
    ReadOnly Property FormattedCityStatePostal() As String
  End Interface
End Namespace
