' Holds one author of a submission: customer ids, role and sequence, author flags, name, address
' and contact fields, and audit fields. Read-only properties lead to the parent submission and to
' customer, address, country, state, postal code, disclosure, related customer and activity
' records. The name and address values are settable on the author, and the interface does not tie
' them to the linked records.
Namespace API.AbstractInfo
  ''' <summary>
  ''' The members that the AbstractSubmissionAuthor classes implement.
  ''' </summary>
  Public Interface IAbstractSubmissionAuthor
    Inherits CALNENIX.API.Core.IBusinessObject
    Property AbstractSubmissionAuthorId() As Long
    Property AbstractSubmissionId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AuthorRoleCode() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' AuthorSequence is a plain Integer, and the interface sets no range or uniqueness rule among
    ''' a submission's authors.
    ''' </summary>
    Property AuthorSequence() As Integer
    ''' <summary>
    ''' The corresponding, presenting and primary flags are independent Booleans. Nothing here
    ''' limits how many authors in a submission carry each one.
    ''' </summary>
    Property CorrespondingAuthorFlag() As Boolean
    Property PresentingAuthorFlag() As Boolean
    Property PrimaryAuthorFlag() As Boolean
    Property MemberFlag() As Boolean
    Property DisclosureReceivedFlag() As Boolean
    Property FirstName() As String
    Property MiddleName() As String
    Property LastName() As String
    Property NameCredentials() As String
    Property FormalSalutation() As String
    Property InformalSalutation() As String
    Property SearchName() As String
    Property LabelName() As String
    Property CustomerAddressId() As Long
    Property AddressTypeCode() As CALNENIX.API.Core.ICode
    Property CompanyInstitutionName() As String
    Property Department() As String
    Property Address1() As String
    Property Address2() As String
    Property Address3() As String
    Property Address4() As String
    Property City() As String
    Property State() As String
    Property PostalCode() As String
    Property ConfidentialAddressFlag() As Boolean
    Property EmailAddress() As String
    Property Phone() As String
    Property Fax() As String
    Property CanPublishPhoneFaxEmailFlag() As Boolean
    ReadOnly Property AddedOn() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property AbstractSubmissionInfo() As CALNENIX.API.AbstractInfo.IAbstractSubmission
    ReadOnly Property CustomerAddressDetailInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    Property NamePrefix() As CALNENIX.API.Core.ICode
    Property NameSuffix() As CALNENIX.API.Core.ICode
    Property CountryCode() As CALNENIX.API.Core.ICode
    ReadOnly Property CountryInfo() As CALNENIX.API.ApplicationInfo.IApplicationCountry
    ReadOnly Property StateInfo() As CALNENIX.API.ApplicationInfo.IApplicationState
    ''' <summary>
    ''' PostalCodeInfo and CityInfo both return IApplicationPostalCodes.
    ''' </summary>
    ReadOnly Property PostalCodeInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    ReadOnly Property CityInfo() As CALNENIX.API.ApplicationInfo.IApplicationPostalCodes
    ReadOnly Property AbstractSubmissionAuthorDisclosures() As CALNENIX.API.AbstractInfo.IAbstractSubmissionAuthorDisclosures
    ReadOnly Property ProductRelatedCustomers() As CALNENIX.API.ProductInfo.IProductRelatedCustomers
    ReadOnly Property AuthorCustomerActivities() As CALNENIX.API.CustomerInfo.ICustomerActivities
    ''' <summary>
    ''' The employer id pair is read-only, so it comes from the implementation rather than from
    ''' callers.
    ''' </summary>
    ReadOnly Property EmployerMasterCustomerId() As String
    ReadOnly Property EmployerSubCustomerId() As Integer
  End Interface
End Namespace
