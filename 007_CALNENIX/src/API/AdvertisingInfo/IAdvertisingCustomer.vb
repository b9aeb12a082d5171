' Describes an advertiser customer record. It covers classification and status codes, directory
' text, primary agency and contact keys, address choice and audit fields. Read-only properties
' give access to related ads, contracts, customers and address details.
Namespace API.AdvertisingInfo
  ''' <summary>
  ''' The members that the AdvertisingCustomer classes implement.
  ''' </summary>
  Public Interface IAdvertisingCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' The customer is identified by a String master ID and an Integer sub ID. The same pattern is
    ''' used for the primary agency and contact keys below.
    ''' </summary>
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    ''' <summary>
    ''' Code-backed values come in pairs: an ICode property and a String twin. Class, status and
    ''' address type each follow this pattern.
    ''' </summary>
    Property AdvertiserClassCode() As CALNENIX.API.Core.ICode
    Property AdvertiserClassCodeString() As String
    Property AdvertiserStatusCode() As CALNENIX.API.Core.ICode
    Property AdvertiserStatusCodeString() As String
    Property AdvertiserStatusDate() As Date
    Property DirectoryName() As String
    Property DirectoryDescription() As String
    Property PrimaryAgencyMasterCustomerId() As String
    Property PrimaryAgencySubCustomerId() As Integer
    ''' <summary>
    ''' The discount flag is kept separately from the agency key, so an agency can be set while the
    ''' flag remains False.
    ''' </summary>
    Property GiveAgencyDiscountFlag() As Boolean
    ''' <summary>
    ''' The audit stamps and ConcurrencyId are get-only here, so callers cannot change them through
    ''' this interface.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property CustomerAddressId() As Long
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    ''' <summary>
    ''' These get-only properties return related objects: advertisements, contracts, and customers
    ''' for the agency and contacts. Each is typed by its own interface.
    ''' </summary>
    ReadOnly Property Advertisements() As CALNENIX.API.AdvertisingInfo.IAdvertisements
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PrimaryAgencyCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property Contracts() As CALNENIX.API.AdvertisingInfo.IAdvertisingContracts
    Property Comments() As String
    Property PrimaryAdvertisingContactMasterCustomerId() As String
    Property PrimaryAdvertisingContactSubCustomerId() As Integer
    Property PrimaryAgencyContactMasterCustomerId() As String
    Property PrimaryAgencyContactSubCustomerId() As Integer
    ReadOnly Property PrimaryAdvertisingContactCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PrimaryAgencyContactCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' The address is selected by CustomerAddressId and AddressTypeCode. Its details and formatted
    ''' label are exposed read-only.
    ''' </summary>
    ReadOnly Property AddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property AddressLabel() As String
  End Interface
End Namespace
