' Describes a user keyed by UserId within an organization and organization unit. It holds login,
' language, level and display settings, three call center option codes and several Boolean flags.
' Read-only members lead to the user's group memberships, menu favorites, customer segment
' controls, product quick picks and report schedules.
Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityUser classes implement.
  ''' </summary>
  Public Interface ISecurityUser
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Language() As String
    ''' <summary>
    ''' UserPassword, BroadcastUserId and BroadcastPassword are settable Strings.
    ''' </summary>
    Property UserPassword() As String
    Property UserDescription() As String
    Property ActiveFlag() As Boolean
    Property SecurityLevel() As String
    Property SecurityOverrideFlag() As Boolean
    Property ShowPortalFlag() As Boolean
    Property EmailAddress() As String
    ''' <summary>
    ''' Each of the three call center options is offered as both an ICode and a String. Both members
    ''' of each pair are settable.
    ''' </summary>
    Property CallCenterUserOptionCode1() As CALNENIX.API.Core.ICode
    Property CallCenterUserOptionCode1String() As String
    Property CallCenterUserOptionCode2() As CALNENIX.API.Core.ICode
    Property CallCenterUserOptionCode2String() As String
    Property CallCenterUserOptionCode3() As CALNENIX.API.Core.ICode
    Property CallCenterUserOptionCode3String() As String
    ''' <summary>
    ''' SuperUserFlag, ShowWizardIntroFlag, SecurityOverrideFlag, ShowPortalFlag and
    ''' SegmentControlFlag are independent settable Booleans.
    ''' </summary>
    Property SuperUserFlag() As Boolean
    Property ShowWizardIntroFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' GroupMembers and MenuFavorites are read-only, so callers change memberships and favorites
    ''' through the returned collections.
    ''' </summary>
    ReadOnly Property GroupMembers() As CALNENIX.API.SecurityInfo.ISecurityGroupMembers
    ReadOnly Property MenuFavorites() As CALNENIX.API.SecurityInfo.ISecurityMenuFavorites
    Property SegmentControlFlag() As Boolean
    Property BroadcastUserId() As String
    Property BroadcastPassword() As String
    ReadOnly Property CustomerSegmentControls() As CALNENIX.API.CustomerInfo.ICustomerSegmentControls
    ReadOnly Property ProductQuickPicks() As CALNENIX.API.ProductInfo.IProductQuickPicks
    ReadOnly Property ReportingScheduleSetupList() As CALNENIX.API.ReportingInfo.IReportingScheduleSetupList
  End Interface
End Namespace
