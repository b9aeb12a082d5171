' Defines a settable, customer-like record with its own Int64 id and a relationship type. It holds
' name parts, label, search and badge names, a primary email and phones, and a company name. Its
' address has four lines plus city, state, postal code, country code and address type, and its
' audit fields are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingTempCustomer classes implement.
  ''' </summary>
  Public Interface IFundRaisingTempCustomer
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingTempCustomerId() As Int64
    ''' <summary>
    ''' Code-typed members come in pairs with a String twin: RelationshipTypeCode with
    ''' RelationshipTypeCodeString, and AddressTypeCode with AddressTypeCodeString.
    ''' </summary>
    Property RelationshipTypeCode() As CALNENIX.API.Core.ICode
    Property RelationshipTypeCodeString() As String
    Property FirstName() As String
    Property MiddleName() As String
    Property LastName() As String
    Property NamePrefix() As String
    Property NameSuffix() As String
    Property NameCredentials() As String
    Property LabelName() As String
    Property SearchName() As String
    Property Nickname() As String
    Property BadgeName() As String
    Property PrimaryEmail() As String
    Property PrimaryHomePhone() As String
    Property PrimaryWorkPhone() As String
    Property CompanyName() As String
    Property Address1() As String
    Property Address2() As String
    Property Address3() As String
    Property Address4() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property CountryCode() As String
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property AddressTypeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ''' <summary>
    ''' Int64 is the same type as Long, so this ConcurrencyId matches the Long ones in the other
    ''' interfaces.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
