' Holds call center settings for an organization unit. These include URLs for reports, products,
' search, the directory and several customer activity areas, three default options, LDAP server
' type and directory URL, message, membership and VIP rule codes, and read-only audit fields.
Namespace API.CallCenterInfo
  ''' <summary>
  ''' The members that the CallCenterParameter classes implement.
  ''' </summary>
  Public Interface ICallCenterParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property MessageRuleCode() As CALNENIX.API.Core.ICode
    Property ReportUrl() As String
    Property ProductUrl() As String
    Property SearchUrl() As String
    Property DirectoryUrl() As String
    ''' <summary>
    ''' The default options are declared as three numbered ICode properties and three numbered URL
    ''' properties with matching suffixes 1 to 3.
    ''' </summary>
    Property DefaultOptionCode1() As CALNENIX.API.Core.ICode
    Property DefaultOptionCode2() As CALNENIX.API.Core.ICode
    Property DefaultOptionCode3() As CALNENIX.API.Core.ICode
    Property DefaultOptionUrl1() As String
    Property DefaultOptionUrl2() As String
    Property DefaultOptionUrl3() As String
    Property CommitteesUrl() As String
    Property ActivitiesUrl() As String
    Property ContactsUrl() As String
    Property MembershipUrl() As String
    Property ProductsUrl() As String
    Property MeetingsUrl() As String
    Property SubscriptionUrl() As String
    Property ShowUrl() As String
    Property SurveyUrl() As String
    Property LdapServerTypeCode() As CALNENIX.API.Core.ICode
    Property MembershipRuleCode() As CALNENIX.API.Core.ICode
    Property LdapDirectoryUrl() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' VipRuleCode is declared after the audit fields rather than beside the other rule codes. Its
    ''' position in the interface has no effect on implementers.
    ''' </summary>
    Property VipRuleCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
