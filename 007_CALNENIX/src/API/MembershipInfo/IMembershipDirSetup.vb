' Describes the setup of a membership directory: titles and texts, search and detail stored
' procedure names, result limits, display flags, and access limits. It holds the search, result
' and detail-section parameter lists. Its methods add default parameters, sync the setup and
' publish it to the web.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetup classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetup
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MembershipDirSetupId() As Long
    Property DirectoryTitle() As String
    Property SearchSpName() As String
    Property DetailSpName() As String
    Property GhostText() As String
    Property GobuttonText() As String
    Property MaxResultsPerSearch() As Integer
    Property LocationSearchFlag() As Boolean
    Property IncludeSearchOptionsFlag() As Boolean
    Property AutoSearchFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is a String here and on the other directory setup interfaces, while the
    ''' meeting and dues interfaces use a Long.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    Property EncryptQueryStringFlag() As Boolean
    ReadOnly Property SearchParameterList() As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearches
    ReadOnly Property ResultParameterList() As CALNENIX.API.MembershipInfo.IMembershipDirSetupResults
    Property DirectoryCode() As String
    Property DirectoryDescription() As String
    Property NoResultsMessageText() As String
    ReadOnly Property DetailSectionParameterList() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSections
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property PublishToWebFlag() As Boolean
    Property LimitAccessFlag() As Boolean
    Property AccessLimitWindow() As Long
    Property AccessLimitCount() As Integer
    Property AccessDeniedErrorMessage() As String
    ''' <summary>
    ''' AddDefaultSearchandResultParameters and AddDefaultDetailParameters return Booleans, while
    ''' SyncDirectorySetup and PublishToWeb are Subs with no result.
    ''' </summary>
    Function AddDefaultSearchandResultParameters() As Boolean
    Sub SyncDirectorySetup()
    Function AddDefaultDetailParameters() As Boolean
    Sub PublishToWeb()
  End Interface
End Namespace
