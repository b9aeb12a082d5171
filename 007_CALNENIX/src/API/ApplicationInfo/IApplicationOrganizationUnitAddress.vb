' Contract for an organization-unit address record with two parallel sets of contact fields: a
' plain set and a Pay-prefixed set. Each set has a label, four address lines, city, state, postal
' code, two phones, two faxes and two emails. The two country values are ICode, while every other
' contact field is a String.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ApplicationOrganizationUnitAddress classes implement.
  ''' </summary>
  Public Interface IApplicationOrganizationUnitAddress
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property LabelName() As String
    Property Address1() As String
    Property Address2() As String
    Property Address3() As String
    Property Address4() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property Phone1() As String
    Property Phone2() As String
    Property Fax1() As String
    Property Fax2() As String
    Property Email1() As String
    Property Email2() As String
    Property PayLabelName() As String
    Property PayAddress1() As String
    Property PayAddress2() As String
    Property PayAddress3() As String
    Property PayAddress4() As String
    Property PayCity() As String
    Property PayState() As String
    Property PayPostalCode() As String
    Property PayPhone1() As String
    Property PayPhone2() As String
    Property PayFax1() As String
    Property PayFax2() As String
    ''' <summary>
    ''' The audit members are ReadOnly and typed Date, which is the same .NET type as the DateTime
    ''' used in the sibling interfaces.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property PayEmail1() As String
    Property PayEmail2() As String
    Property CountryCode() As CALNENIX.API.Core.ICode
    Property PayCountryCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' IsMailingAddress and IsPaymentAddress are independent settable Booleans, so the interface
    ''' allows both, either or neither to be true.
    ''' </summary>
    Property IsMailingAddress() As Boolean
    Property IsPaymentAddress() As Boolean
  End Interface
End Namespace
