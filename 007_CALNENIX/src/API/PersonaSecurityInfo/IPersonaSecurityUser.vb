' Declares a user account with identity and contact fields, language, flags, password fields, lock
' and expiry state, customer links and a manager relationship. From the account it reaches the
' user's group, persona, access point, application permission and organization memberships, login
' history, and open and available batches. Capability properties such as CanUseApplicationDesigner
' and IsAdministrator are read-only here. CreateDefaultPassword has two overloads, one taking the
' new password and one taking none.
Namespace API.PersonaSecurityInfo
  ''' <summary>
  ''' The members that the PersonaSecurityUser classes implement.
  ''' </summary>
  Public Interface IPersonaSecurityUser
    Inherits CALNENIX.API.Core.IBusinessObject
    Property UserId() As String
    Property UserName() As String
    Property Description() As String
    Property ActiveFlag() As Boolean
    Property NetworkAccountFlag() As Boolean
    Property SuperUserFlag() As Boolean
    Property BroadcastUserId() As String
    Property ReplyToEmailAddress() As String
    Property FaxEmailAddress() As String
    Property FaxName() As String
    ''' <summary>
    ''' Language can be set both as an ICode and as a plain string.
    ''' </summary>
    Property LanguageCode() As CALNENIX.API.Core.ICode
    Property LanguageCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ''' <summary>
    ''' CurrentPassword, NewPassword and NewPasswordConfirmed are separate settable strings, so
    ''' supplying a new password takes more than one assignment.
    ''' </summary>
    Property CurrentPassword() As String
    Property NewPasswordConfirmed() As String
    Property BroadcastPassword() As String
    ReadOnly Property MemberGroups() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMembers
    Property NewPassword() As String
    ReadOnly Property MemberAccesspoints() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints
    ReadOnly Property CanUseApplicationDesigner() As Boolean
    ReadOnly Property CanUseDatabaseDesigner() As Boolean
    ReadOnly Property CanPublishScreens() As Boolean
    ReadOnly Property MemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
    ReadOnly Property MemberPersonas() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers
    Property LastPasswordChangeDate() As Date
    Property IsPasswordChangeRequired() As Boolean
    ''' <summary>
    ''' Read-only and typed as a Byte array, unlike the string password properties.
    ''' </summary>
    ReadOnly Property PeeBytes() As Byte()
    ReadOnly Property MemberOrganizations() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityOrganizationMembers
    Property EmailAddress() As String
    ''' <summary>
    ''' These view-list properties sit beside MemberGroups and MemberPersonas, which return the
    ''' membership link collections.
    ''' </summary>
    ReadOnly Property MemberGroupViewOnly() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityGroupMemberViewList
    ReadOnly Property MemberPersonaViewOnly() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList
    Property AccountExpirationDate() As Date
    ReadOnly Property IsAdministrator() As Boolean
    ReadOnly Property CanUseDebugTools() As Boolean
    Property IsUserLocked() As Boolean
    Property LockedoutTime() As Date
    ReadOnly Property LoginHistories() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserLoginHistories
    ''' <summary>
    ''' SubCustomerId is an Integer while MasterCustomerId is a String.
    ''' </summary>
    Property SubCustomerId() As Integer
    Property MasterCustomerId() As String
    Property PrimarySearchGroup() As String
    Property LabelName() As String
    ReadOnly Property PrimarySearchGroupName() As String
    Property NetworkId() As String
    Property AllowEmailAlertFlag() As Boolean
    Property ManagedByUserId() As String
    ''' <summary>
    ''' An untyped ArrayList, so the caller must cast each element.
    ''' </summary>
    ReadOnly Property ManagerForUsersList() As ArrayList
    ReadOnly Property OpenFarBatches() As CALNENIX.API.AccountingInfo.IARBatches
    ReadOnly Property AvailableFarBatches() As CALNENIX.API.AccountingInfo.IARBatches
    Property ContactTrackingStaffFlag() As Boolean
    Property AutoCreateBatchFlag() As Boolean
    ''' <summary>
    ''' Overloads lets both CreateDefaultPassword signatures exist together; the form without
    ''' arguments needs no text from the caller.
    ''' </summary>
    Overloads Sub CreateDefaultPassword(NewPassword As String)
    Overloads Sub CreateDefaultPassword()
  End Interface
End Namespace
