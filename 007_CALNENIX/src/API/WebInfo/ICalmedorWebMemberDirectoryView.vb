' Declares a member directory row: customer keys, names, contact details, address parts, a member
' group and a coded country. Most members are read-only. PostalCodeTrim, Distance and CompanyName
' can be written, and read-only links lead to the customer and membership group collections.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebMemberDirectoryView classes implement.
  ''' </summary>
  Public Interface ICalmedorWebMemberDirectoryView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property MasterCustomerId() As String
    ''' <summary>
    ''' SubCustomerId is Int32, the same type as the Integer used for sub ids elsewhere.
    ''' </summary>
    ReadOnly Property SubCustomerId() As Int32
    ReadOnly Property FirstName() As String
    ReadOnly Property LastName() As String
    ReadOnly Property MiddleName() As String
    ReadOnly Property PrimaryJobTitle() As String
    ReadOnly Property PrimaryPhone() As String
    ReadOnly Property PrimaryFax() As String
    ReadOnly Property PrimaryEmailAddress() As String
    ReadOnly Property PrimaryUrl() As String
    ReadOnly Property City() As String
    ReadOnly Property State() As String
    ReadOnly Property PostalCode() As String
    ReadOnly Property AddressLabel() As String
    ReadOnly Property MemberGroup() As String
    ReadOnly Property Description() As String
    ReadOnly Property Country() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' These three are the only writable members, so callers can set them on a row without touching
    ''' its source fields.
    ''' </summary>
    Property PostalCodeTrim() As String
    Property Distance() As Decimal
    Property CompanyName() As String
    ''' <summary>
    ''' Both links return collections, ICustomers and IMembershipGroups, rather than single objects.
    ''' </summary>
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomers
    ReadOnly Property MembershipGroupInfo() As CALNENIX.API.MembershipInfo.IMembershipGroups
  End Interface
End Namespace
