' Declares the advertising side of an agency customer, identified by a string MasterCustomerId and
' an Int32 SubCustomerId, with class and status codes in ICode and String form, override discount
' and commission percentages, a chosen address and comments. Related advertisements, contracts,
' advertisers, relationships, address details and the general customer record are reached through
' read-only properties.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingAgencyCustomer classes implement.
  ''' </summary>
  Public Interface IAdvertisingAgencyCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    ''' <summary>
    ''' Int32 and Int64 are the same types as the Integer and Long used on sibling interfaces, so
    ''' ids move between them without conversion.
    ''' </summary>
    Property SubCustomerId() As Int32
    Property AgencyClassCode() As CALNENIX.API.Core.ICode
    Property AgencyClassCodeString() As String
    Property AgencyStatusCode() As CALNENIX.API.Core.ICode
    Property AgencyStatusCodeString() As String
    Property AgencyStatusDate() As Date
    ''' <summary>
    ''' Both override percentages are Decimal with no range set by the type, and
    ''' IAdvertisingContract declares properties under the same two names.
    ''' </summary>
    Property OverrideAgencyDiscountPercent() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    ''' <summary>
    ''' The address is selected by a Long CustomerAddressId together with an AddressTypeCode, and
    ''' AddressDetailInfo and AddressLabel are its read-only companions.
    ''' </summary>
    Property CustomerAddressId() As Int64
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    ReadOnly Property Advertisements() As CALNENIX.API.AdvertisingInfo.IAdvertisements
    ReadOnly Property Contracts() As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts
    Property Comments() As String
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property OverrideAgencyCommissionPercent() As Decimal
    ReadOnly Property AdAgencyAdvertisers() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property CustomerRelationships() As CALNENIX.API.CustomerInfo.ICustomerRelationships
    ReadOnly Property AddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property AddressLabel() As String
  End Interface
End Namespace
