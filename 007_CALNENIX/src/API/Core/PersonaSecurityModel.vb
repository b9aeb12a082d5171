' Holds the signed-in user's profile and security rights for one organization and organization
' unit, and loads each part from the database the first time it is needed. The constructor reads
' the user record. Permission lists, global designer flags, the administrator role and the view of
' authorized organizations are each fetched by a private loader on first use, guarded by a
' collection that is still Nothing or by a loaded flag. Super users skip many checks without any
' query. OnDatabaseChange and RefreshOrganizations clear these caches so later calls reload them,
' and UpdateStatistics hands the logout time or encrypted user data to the asynchronous message
' processor.
Imports System.Collections.Specialized
Imports CALNENIX.Server.BusinessMessages.SecurityManagement
Imports CALNENIX.SqlObjects
Imports CALNENIX.Messaging
Imports CALNENIX.Messaging.Asynchronous
Imports CALNENIX.Common

Namespace API.Core
    ''' <summary>
    ''' Provides access to the runtime properties of the current user.
    ''' </summary>
    <Serializable()>
    Public NotInheritable Class PersonaSecurityModel

#Region "Companies Data"

        ''' <summary>
        ''' Builds, once, a map from each authorized organization id to its name, taken from the
        ''' shared organization/unit view. The view holds one row per organization unit, ordered by
        ''' org_id then org_unit_id, so rows for the same org id sit next to each other. The loop
        ''' adds a key only when the id differs from the previous row. Example: rows (A,U1), (A,U2),
        ''' (B,U3) give the two entries A and B. The map stays cached until RefreshOrganizations
        ''' sets it to Nothing.
        ''' </summary>
        Public ReadOnly Property Organizations() As StringDictionary
            Get
                ' The loader sets the loaded flag even when its query fails, so a failed load is
                ' not retried on later reads until OnDatabaseChange clears the flag.
                If Not (_IsOrgUnitsLoaded) Then
                    LoadAuthorizedOrganizations()
                End If

                If _Organizations Is Nothing Then
                    ' OrganizationUnits leaves its org_id filter on this shared view, so the
                    ' filter must be cleared before every row is read. Without this, the map would
                    ' only hold the organization queried last.
                    _dvAuthorizedOrganizations.RowFilter = Nothing
                    Dim prevOrgId As String = ""
                    Dim strOrgName As String

                    _Organizations = New StringDictionary

                    For i As Integer = 0 To _dvAuthorizedOrganizations.Count - 1
                        If prevOrgId <> _dvAuthorizedOrganizations.Item(i)("org_id") Then
                            prevOrgId = CStr(_dvAuthorizedOrganizations.Item(i)("org_id"))
                            strOrgName = CStr(_dvAuthorizedOrganizations.Item(i)("org_name"))
                            _Organizations.Add(prevOrgId, strOrgName)
                        End If
                    Next
                End If
                Return _Organizations
            End Get
        End Property

        ''' <summary>
        ''' Returns the units of one organization as unit id to display text, built fresh on each
        ''' call. It narrows the shared view with a RowFilter on org_id and leaves that filter in
        ''' place, which is why Organizations clears it before use. An organization with no
        ''' authorized units, or one that is not authorized at all, yields an empty dictionary.
        ''' </summary>
        Public ReadOnly Property OrganizationUnits(ByVal OrganizationId As String) As StringDictionary
            Get
                If Not (_IsOrgUnitsLoaded) Then
                    LoadAuthorizedOrganizations()
                End If

                ' Single quotes in the id are doubled so the value stays one quoted literal in the
                ' DataView filter expression; for example O'X becomes the filter org_id = 'O''X'.
                _dvAuthorizedOrganizations.RowFilter = "org_id = " & "'" & Replace(OrganizationId, "'", "''") & "'"

                Dim strOrgUnitId As String
                Dim strOrgUnitName As String
                Dim dictResult As New StringDictionary

                For i As Integer = 0 To _dvAuthorizedOrganizations.Count - 1
                    strOrgUnitId = CStr(_dvAuthorizedOrganizations.Item(i)("org_unit_id"))
                    ' Display text defaults to the unit id and is replaced by org_unit_name only
                    ' when that column is not null, so a unit without a name shows its id.
                    strOrgUnitName = CStr(_dvAuthorizedOrganizations.Item(i)("org_unit_id"))
                    If Not _dvAuthorizedOrganizations.Item(i)("org_unit_name") Is DBNull.Value Then
                        strOrgUnitName = CStr(_dvAuthorizedOrganizations.Item(i)("org_unit_name"))
                    End If
                    dictResult.Add(strOrgUnitId, strOrgUnitName)
                Next
                Return dictResult
            End Get
        End Property

#End Region

#Region " UserSecurityRecord Properties"
        ''' <summary>
        ''' Organization and unit fixed by the constructor. Every permission query filters by this
        ''' pair, and OnDatabaseChange compares against it without ever replacing it.
        ''' </summary>
        Private _Orgid As String
        Private _OrgUnitid As String
        Private _UserId As String
        Private _UserName As String
        Private _Description As String
        Private _IsSuperUser As Boolean
        Private _IsAdministrator As Boolean
        Private _BroadcastUserId As String
        Private _EmailAddress As String
        Private _ReplyToEmailAddress As String
        Private _FaxEmailAddress As String
        Private _FaxName As String
        Private _LanguageCode As String
        Private _BroadcastPassword As String
        Private _LastPasswordChangeDate As Date
        Private _IsPasswordChangeRequired As Boolean
        Private _IsNetworkAccount As Boolean
        Private _NetworkId As String
        ' related global permissions
        Private _CanUseApplicationDesigner As Boolean
        Private _CanUseDatabaseDesigner As Boolean
        Private _CanPublishScreens As Boolean
        Private _CanUseDebugTools As Boolean
        Private _CanUseVisualStyleDesigner As Boolean
        Private _CanUseWebDesigner As Boolean
        Private _CanUseUnifiedSearch As Boolean
        Private _CanUseWebServicesDesigner As Boolean
        Private _CanPublishWebSErvices As Boolean

        ' Related to granted application permissions
        Private _AccessPointPermissions As StringCollection
        ''' <summary>
        ''' Upper-cased codes of inactive accesspoints. HasAccesspointPermission grants any code
        ''' listed here to every user. Like the other permission collections below, Nothing means
        ''' not yet loaded.
        ''' </summary>
        Private _InActiveAccessPointPermissions As StringCollection
        ''' <summary>
        ''' Entries have the form APPLICATION|PERMISSION_CODE, both parts upper-cased, matching the
        ''' key built in HasApplicationPermission.
        ''' </summary>
        Private _ApplicationPermissions As StringCollection
        ''' <summary>
        ''' Upper-cased names of active screen applications that enforce segmentation; this list is
        ''' not filtered by user.
        ''' </summary>
        Private _ApplicationPermissionsForSegmentation As StringCollection
        ''' <summary>
        ''' Upper-cased names of active applications whose security is overridden; listed
        ''' applications pass HasApplicationPermission for any user.
        ''' </summary>
        Private _OverridableApplications As StringCollection
        ''' <summary>
        ''' Shared view of the authorized organization/unit rows. OrganizationUnits changes its
        ''' RowFilter and Organizations clears it, so both properties depend on the filter state the
        ''' other leaves behind.
        ''' </summary>
        Private _dvAuthorizedOrganizations As DataView
        ''' <summary>
        ''' Cached result of Organizations; Nothing means it must be rebuilt on the next read.
        ''' </summary>
        Private _Organizations As StringDictionary

        ' User Data 
        Private __UserData As String

        ' Some retieval flags
        Private _IsGlobalPermissionsLoaded As Boolean
        ''' <summary>
        ''' Set by LoadAuthorizedOrganizations after every attempt, whether the query succeeded or
        ''' not.
        ''' </summary>
        Private _IsOrgUnitsLoaded As Boolean
        ''' <summary>
        ''' Cleared by UpdateStatistics and OnDatabaseChange so that IsAdministrator works out the
        ''' role again on its next read.
        ''' </summary>
        Private _IsAdministrativeRoleDetermined As Boolean


#End Region

#Region " UserStatisticsRecord Properties"


        Private _MasterCustomerId As String
        ''' <summary>
        ''' Filled once by LoadUserInfo from the user record; a null SUB_CUSTOMER_ID loads as 0.
        ''' </summary>
        Private _SubCustomerId As Integer
        Private _PrimarySearchGroup As String

        ' For Advance Search
        Private _ApplicationForAdvanceSearch As StringCollection

#End Region

#Region "Public Enumerations"
        ''' <summary>
        ''' Indicates the kind of statistics information to be updated.
        ''' </summary>
        Public Enum UpdateType

            ''' <summary>
            ''' Indicates that only the logout time should be updated.
            ''' </summary>
            LogoutTime
            ''' <summary>
            ''' Indicates that only the user data should be updated.
            ''' </summary>
            UserData

        End Enum
#End Region

        ''' <summary>
        ''' Returns a value indicating whether the supplied user data
        ''' was the same as the current value stored in the user statistics.
        ''' </summary>
        ''' <param name="Data">The user data to analyze.</param>
        ''' <returns>True if the encrypted equivalent of the given data is the same as
        ''' the current value stored in the user statistics.</returns>
        Public Function IsUserDataValid(ByVal Data As String) As Boolean

            Dim bResult As Boolean
            ' The stored value is already encrypted, so the supplied text is encrypted and the two
            ' ciphertexts are compared. A match depends on Encrypt returning the same output for
            ' the same input on each call.
            bResult = CALNENIX.Common.Encryption.Encrypt(Data) = __UserData
            Return bResult

        End Function

        Public Function SetUserData(ByVal Data As String) As Boolean

            ' Only the encrypted form is kept. UpdateStatistics sends it when asked to update user
            ' data, unless the user is an administrator.
            __UserData = CALNENIX.Common.Encryption.Encrypt(Data)

        End Function

        ''' <summary>
        ''' The organization the security information was loaded for.
        ''' </summary>
        Public ReadOnly Property OrgId() As String
            Get
                Return _Orgid
            End Get
        End Property

        Public ReadOnly Property OrgUnitId() As String
            Get
                Return _OrgUnitid
            End Get
        End Property

        Public ReadOnly Property UserId() As String
            Get
                Return _UserId
            End Get
        End Property

        Public ReadOnly Property UserName() As String
            Get
                Return _UserName
            End Get
        End Property

        Public ReadOnly Property Description() As String
            Get
                Return _Description
            End Get
        End Property

        ''' <summary>
        ''' Read from SUPER_USER_FLAG when the user record loads. True lets many permission checks
        ''' return at once without loading anything.
        ''' </summary>
        Public ReadOnly Property IsSuperUser() As Boolean
            Get
                Return _IsSuperUser
            End Get
        End Property

        Public ReadOnly Property IsAdministrator() As Boolean
            Get
                ' Working out the role may need several permission queries, so it is done on first
                ' read and cached until UpdateStatistics or OnDatabaseChange clears the determined
                ' flag.
                If Not (_IsAdministrativeRoleDetermined) Then DetermineAdministrativeRole()
                Return _IsAdministrator
            End Get
        End Property

        Public ReadOnly Property BroadcastUserId() As String

            Get
                Return _BroadcastUserId
            End Get
        End Property

        Public ReadOnly Property EmailAddress() As String
            Get
                Return _EmailAddress
            End Get
        End Property

        Public ReadOnly Property ReplyToEmailAddress() As String
            Get
                Return _ReplyToEmailAddress
            End Get
        End Property

        Public ReadOnly Property FaxEmailAddress() As String
            Get
                Return _FaxEmailAddress
            End Get
        End Property

        Public ReadOnly Property FaxName() As String
            Get
                Return _FaxName
            End Get
        End Property

        Public ReadOnly Property LanguageCode() As String
            Get
                Return _LanguageCode
            End Get
        End Property

        Public ReadOnly Property BroadcastPassword() As String
            Get
                Return _BroadcastPassword
            End Get
        End Property

        Public ReadOnly Property CanUseApplicationDesigner() As Boolean
            Get
                ' A super user holds every global permission, so the permission query is skipped
                ' entirely. For other users, one union query fills all nine flags at once, and the
                ' remaining Can properties reuse that result.
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseApplicationDesigner
            End Get
        End Property

        Public ReadOnly Property CanUseDebugTools() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseDebugTools
            End Get
        End Property

        Public ReadOnly Property CanUseVisualStyleDesigner() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseVisualStyleDesigner
            End Get
        End Property

        Public ReadOnly Property CanUseDatabaseDesigner() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseDatabaseDesigner
            End Get
        End Property

        Public ReadOnly Property CanPublishScreens() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanPublishScreens
            End Get
        End Property

        Public ReadOnly Property CanUseWebDesigner() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseWebDesigner
            End Get
        End Property

        Public ReadOnly Property CanUseUnifiedSearch() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseUnifiedSearch
            End Get
        End Property

        Public ReadOnly Property CanUseWebServicesDesigner() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanUseWebServicesDesigner
            End Get
        End Property

        Public ReadOnly Property CanPublishWebServices() As Boolean
            Get
                If IsSuperUser Then Return True
                If Not (_IsGlobalPermissionsLoaded) Then LoadGlobalPermissions()
                Return _CanPublishWebSErvices
            End Get
        End Property

        Public ReadOnly Property MasterCustomerId() As String
            Get
                Return _MasterCustomerId
            End Get
        End Property

        Public ReadOnly Property SubCustomerId() As Integer
            Get
                Return _SubCustomerId
            End Get
        End Property

        Public ReadOnly Property PrimarySearchGroup() As String
            Get
                Return _PrimarySearchGroup
            End Get
        End Property

        ''' <summary>
        ''' The last date the user changed his password.
        ''' </summary>
        Public ReadOnly Property LastPasswordChangeDate() As Date
            Get
                Return _LastPasswordChangeDate
            End Get
        End Property

        ''' <summary>
        ''' Returns a value indicating whether the user is required to change his password upon
        ''' next login.
        ''' </summary>
        Public ReadOnly Property IsPasswordChangeRequired() As Boolean
            Get
                Return _IsPasswordChangeRequired
            End Get
        End Property

        ''' <summary>
        ''' Returns a value indicating whether the user's password has expired
        ''' </summary>
        ''' <returns>True if the user's password has expired, false if otherwise.</returns>
        Public ReadOnly Property IsPasswordExpired() As Boolean
            Get
                ' A period of zero or less means passwords never expire. Otherwise the full server
                ' date and time is compared with the change date plus the period. With a 90-day
                ' period and a change made 100 days ago, the expiry moment lies 10 days in the
                ' past, so the result is True.
                Dim PasswordExpirationPeriod As Integer = [Global].App.ApplicationRuntimeParameters.PasswordExpirationPeriod

                If PasswordExpirationPeriod > 0 Then
                    ' A null LAST_PASSWORD_CHANGE_DATE loads as Date's default value, so with any
                    ' positive period such a user counts as expired.
                    If LastPasswordChangeDate.AddDays(PasswordExpirationPeriod) < [Global].App.ServerDateTime Then
                        Return True
                    End If
                End If

                Return False
            End Get
        End Property

        ''' <summary>
        ''' Returns a value indicating the number of days left for the user's password to expire.
        ''' </summary>
        ''' <remarks>999 if password will never expire.</remarks>
        Public ReadOnly Property PasswordExpiryRemainingDays() As Integer
            Get

                Dim PasswordExpirationPeriod As Integer = [Global].App.ApplicationRuntimeParameters.PasswordExpirationPeriod
                ' Value returned when no positive expiration period is configured.
                Dim RemainingDays As Integer = 999

                If PasswordExpirationPeriod > 0 Then
                    ' Subtracts today's date at midnight from the expiry moment and keeps whole
                    ' days, dropping the hours. Example: a change 10 days ago at 15:00 with a
                    ' 30-day period leaves 20 days 15 hours, which gives 20. Once the expiry
                    ' moment has passed, the result is zero or negative.
                    RemainingDays = LastPasswordChangeDate.AddDays(PasswordExpirationPeriod).Subtract([Global].App.ServerDateTime.Date).Days
                End If

                Return RemainingDays

            End Get
        End Property

        ''' <summary>
        ''' The encrypted user data stored in the user statistics.
        ''' </summary>
        Friend ReadOnly Property UserData() As String
            Get
                Return __UserData
            End Get
        End Property

        ''' <summary>
        ''' Returns a value indicating whether the user is a network account.
        ''' </summary>
        Public ReadOnly Property IsNetworkAccount() As Boolean
            Get
                Return _IsNetworkAccount
            End Get
        End Property

        ''' <summary>
        ''' Returns the network id of the user.
        ''' </summary>
        Public ReadOnly Property NetworkId() As String
            Get
                Return _NetworkId
            End Get
        End Property

        ''' <summary>
        ''' Indicates whether the logged in user has the audit log permission 
        ''' </summary>
        Public ReadOnly Property IsAuditLogAdmin() As Boolean
            Get
                ' Goes through the accesspoint check, so super users pass. If the AUDLOGADMIN
                ' accesspoint is marked inactive, every user passes as well.
                Return HasAccesspointPermission("AUDLOGADMIN")
            End Get
        End Property

        ''' <summary>
        ''' Stores the organization and unit before loading the user record, because the permission
        ''' loaders called later filter on these fields. The user itself is always taken from the
        ''' application context, not from a parameter.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

            _Orgid = OrgId
            _OrgUnitid = OrgUnitId
            LoadUserInfo()

        End Sub

        ''' <summary>
        ''' Reloads the authorized companies.
        ''' </summary>
        Public Sub RefreshOrganizations()

            ' Clears any application code cache entry keyed by the full name of the
            ' AuthorizedOrganizations type before this object reloads its own view.
            Dim orgType As Type = GetType(AuthorizedOrganizations)
            Dim id As String = orgType.FullName
            If [Global].App.CodeCache.Contains(id) Then
                [Global].App.CodeCache.Clear(id)
            End If

            ' Dropping the map makes the next Organizations read rebuild it from the freshly
            ' loaded view. The view itself is reloaded at once rather than on first use.
            _Organizations = Nothing
            Me.LoadAuthorizedOrganizations()

        End Sub

        ''' <summary>
        ''' Used to explicitly update the usage record. It could either be the
        ''' user data or the logout time. 
        ''' </summary>
        ''' <param name="updateType">The type of information to update.</param>
        Public Function UpdateStatistics(ByVal updateType As UpdateType) As Boolean

            Dim statisticsRequest As UpdateStatisticsRequest

            Try

                statisticsRequest = New UpdateStatisticsRequest()

                ' Only one kind of update is flagged per request; the login is set below for both
                ' kinds.
                If updateType = updateType.LogoutTime Then
                    statisticsRequest.UpdateLogoutTimeFlag = True
                    statisticsRequest.LogoutTime = [Global].App.ServerDateTime
                ElseIf updateType = updateType.UserData Then
                    statisticsRequest.UpdateUserDataFlag = True
                    ' Clearing the flag makes IsAdministrator query the role again, so the choice
                    ' rests on current permissions. Administrators send an empty string instead of
                    ' their stored encrypted data.
                    _IsAdministrativeRoleDetermined = False
                    If Me.IsAdministrator Then
                        statisticsRequest.UserData = String.Empty
                    Else
                        statisticsRequest.UserData = __UserData
                    End If
                End If

                statisticsRequest.Login = UserId

                Dim asyncProcessor As IAsynchronousMessageProcessor
                asyncProcessor = [Global].App.CurrentDeliveryStrategy
                ' The request is queued on the current delivery strategy, and this method does not
                ' wait for it. The handler passed in is empty, so the response is ignored, and
                ' True only means the request was handed off.
                asyncProcessor.ProcessAsync(statisticsRequest, New CalnenixAsynchronousResponseHandlerWrapper(AddressOf AsynchronousResponseHandler))

                Return True
            Catch ex As Exception
                ' Any exception while building or dispatching the request is caught and reported
                ' as False.
                Return False
            Finally
                statisticsRequest = Nothing
            End Try

        End Function

        ''' <summary>
        ''' Indicates whether the current user has access to an application via given accesspoint.
        ''' </summary>
        ''' <param name="AccesspointCode">The application to check access permission for.</param>
        ''' <remarks>Access is defaulted to granted if null of empty is passed.</remarks>
        Public Function HasAccesspointPermission(ByVal AccesspointCode As String) As Boolean

            ' Null or empty codes count as granted, and super users pass any code before any list
            ' is loaded.
            If AccesspointCode Is Nothing OrElse AccesspointCode.Length() = 0 Then Return True
            If IsSuperUser() Then Return True

            ' if in -active Accesspoint permission is granted then skip this module and return true
            If _InActiveAccessPointPermissions Is Nothing Then LoadInAcitiveAccesspoints()
            ' Codes of inactive accesspoints are granted to everyone. Both the stored lists and
            ' the lookup are upper-cased because StringCollection.Contains compares with case; for
            ' example audlogadmin is looked up as AUDLOGADMIN.
            If _InActiveAccessPointPermissions.Contains(AccesspointCode.ToUpper()) Then Return True

            If _AccessPointPermissions Is Nothing Then LoadAccesspointPermissions()
            ' Only after that is the user's own list loaded: active accesspoints granted through
            ' active groups the user belongs to in the current organization and unit.
            If _AccessPointPermissions.Contains(AccesspointCode.ToUpper()) Then Return True

            ' no permission exist
            Return False

        End Function

        ''' <summary>
        ''' Checks one permission code on an application, VIEW when none is given. Empty application
        ''' names and super users pass, and applications flagged to override security pass for
        ''' anyone. Otherwise the key APPLICATION|CODE is looked up, so
        ''' HasApplicationPermission("orders", "edit") searches the user's group-granted list for
        ''' ORDERS|EDIT.
        ''' </summary>
        Public Function HasApplicationPermission(ByVal Application As String, Optional ByVal PermissionCode As String = "VIEW") As Boolean

            ' Return true if no application is specified.
            If Application Is Nothing OrElse Application.Length = 0 Then Return True

            ' Return true if current user is superuser.
            If IsSuperUser() Then Return True

            If _OverridableApplications Is Nothing Then LoadOverridableApplications()
            ' LoadApplicationPermissions excludes override applications, so they must be checked
            ' here first or they would never pass.
            If _OverridableApplications.Contains(Application.ToUpper()) Then Return True

            If _ApplicationPermissions Is Nothing Then LoadApplicationPermissions()
            If _ApplicationPermissions.Contains(Application.ToUpper() & "|" & PermissionCode.ToUpper()) Then Return True

            Return False

        End Function

        ''' <summary>
        ''' Indicates whether the current user has segmention applied for the current application.
        ''' </summary>
        ''' <param name="Application"></param>
        Public Function HasSegmentationEnforced(ByVal Application As String) As Boolean

            ' Unlike the permission checks, this has no super-user bypass, so segmentation applies
            ' to every user. Only Nothing returns False without a lookup; an empty name is
            ' searched like any other.
            If Application Is Nothing Then Return False
            If _ApplicationPermissionsForSegmentation Is Nothing Then LoadApplicationPermissionsForSegmentation()
            If _ApplicationPermissionsForSegmentation.Contains(Application.ToUpper()) Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Indicates whether the current user has access to tools and features that are internal to CALNENIX.
        ''' </summary>
        ''' <param name="Permission">A value indicating the permission being inquired.</param>
        Public Function HasGlobalPermission(ByVal Permission As String) As Boolean

            ' Names are matched without regard to case through ToLower and routed to the matching
            ' Can property, which applies the super-user bypass and the lazy load. An empty, null
            ' or unrecognized name falls through to True.
            If Not String.IsNullOrEmpty(Permission) Then
                Select Case Permission.ToLower
                    Case "canuseapplicationdesigner"
                        Return CanUseApplicationDesigner
                    Case "canusedatabasedesigner"
                        Return CanUseDatabaseDesigner
                    Case "canusedebugtools"
                        Return CanUseDebugTools
                    Case "canusevisualstyledesigner"
                        Return CanUseVisualStyleDesigner
                    Case "canusewebdesigner"
                        Return CanUseWebDesigner
                    Case "canuseunifiedsearch"
                        Return CanUseUnifiedSearch
                    Case "canusewebservicesdesigner"
                        Return CanUseWebServicesDesigner
                    Case "canpublishscreens"
                        Return CanPublishScreens
                    Case "canpublishwebservices"
                        Return CanPublishWebServices
                End Select
            End If

            Return True
        End Function

        ''' <summary>
        ''' Acts only when ReloadSecurity is set and the given organization and unit equal the
        ''' current ones. Any other combination leaves this object unchanged, and the stored pair
        ''' itself is never replaced.
        ''' </summary>
        Public Sub OnDatabaseChange(ByVal NewOrgId As String, ByVal NewOrgUnitId As String, ByVal ReloadSecurity As Boolean)

            If ReloadSecurity AndAlso NewOrgId = _Orgid AndAlso NewOrgUnitId = _OrgUnitid Then

                ' The user record is read again at once, while every permission cache is emptied
                ' so the next check reloads it. The organization map and the advance-search list
                ' are not reset here and keep their cached values.
                LoadUserInfo()
                _AccessPointPermissions = Nothing
                _InActiveAccessPointPermissions = Nothing
                _ApplicationPermissions = Nothing
                _ApplicationPermissionsForSegmentation = Nothing
                _OverridableApplications = Nothing
                _IsGlobalPermissionsLoaded = False
                _IsOrgUnitsLoaded = False
                _IsAdministrativeRoleDetermined = False

            End If

        End Sub

        ''' <summary>
        ''' Checks the upper-cased name against the active, standalone, non-administrative screen
        ''' applications flagged for advance search. An empty name passes, and there is no
        ''' super-user bypass.
        ''' </summary>
        Public Function IsScreenAvailableForAdvanceSearch(ByVal Application As String) As Boolean

            ' Return true if no application is specified.
            If Application Is Nothing OrElse Application.Length = 0 Then Return True

            If _ApplicationForAdvanceSearch Is Nothing Then LoadAdvanceSearchAvailableApplications()
            If _ApplicationForAdvanceSearch.Contains(Application.ToUpper()) Then Return True

            Return False

        End Function

#Region " Loading Functions "

        ''' <summary>
        ''' Loads the fields related to the logged in user.
        ''' </summary>
        ''' <remarks>This includes name, description, etc.</remarks>
        Private Sub LoadUserInfo()

            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' create the Select request object
            request = New SelectRequest("UserInfo")
            request.Tables.Add("psm_user")

            ' Define the select clause of the SQL statement.
            Dim columns As IResultColumns = request.Tables("psm_user").ResultColumns
            columns.Add("USER_NAME")
            columns.Add("DESCRIPTION")
            columns.Add("SUPER_USER_FLAG")
            columns.Add("BROADCAST_USER_ID")
            columns.Add("BROADCAST_PASSWORD")
            columns.Add("EMAIL_ADDRESS")
            columns.Add("REPLY_TO_EMAIL_ADDRESS")
            columns.Add("FAX_EMAIL_ADDRESS")
            columns.Add("FAX_NAME")
            columns.Add("PASSWORD_CHANGE_REQ_FLAG")
            columns.Add("LAST_PASSWORD_CHANGE_DATE")
            columns.Add("LANGUAGE_CODE")
            columns.Add("NETWORK_ACCOUNT_FLAG")
            columns.Add("MASTER_CUSTOMER_ID")
            columns.Add("SUB_CUSTOMER_ID")
            columns.Add("PRIMARY_SEARCH_GROUP")
            columns.Add("NETWORK_ID")
            columns = Nothing

            ' The filter uses the context user id, and the same id is stored in _UserId below
            ' rather than a value read from the row.
            request.Parameters.Add(New ParameterItem("psm_user", "user_id", "puser_id", [Global].App.Context.UserId))
            result = [Global].App.Execute(request)

            ' Load the user record into the fields

            Dim row As DataRow
            ' On a failed query the fields keep their previous values, which during construction
            ' are the type defaults. Only the first row is read, and each column goes through a
            ' helper that maps database nulls to an empty string, False, 0 or Date's default.
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                row = result.DataSet.Tables(0).Rows(0)
                _NetworkId = GetStringValue(row.Item("NETWORK_ID"))
                _UserId = [Global].App.Context.UserId
                _UserName = GetStringValue(row.Item("USER_NAME"))
                _Description = GetStringValue(row.Item("DESCRIPTION"))
                ' Set here and consulted by many permission checks; a change in the database is
                ' only seen after OnDatabaseChange reloads the record.
                _IsSuperUser = GetBooleanValue(row.Item("SUPER_USER_FLAG"))
                _BroadcastUserId = GetStringValue(row.Item("BROADCAST_USER_ID"))
                _EmailAddress = GetStringValue(row.Item("EMAIL_ADDRESS"))
                _ReplyToEmailAddress = GetStringValue(row.Item("REPLY_TO_EMAIL_ADDRESS"))
                _FaxEmailAddress = GetStringValue(row.Item("FAX_EMAIL_ADDRESS"))
                _FaxName = GetStringValue(row.Item("FAX_NAME"))
                _LanguageCode = GetStringValue(row.Item("LANGUAGE_CODE"))
                _BroadcastPassword = GetStringValue(row.Item("BROADCAST_PASSWORD"))
                _LastPasswordChangeDate = GetDateValue(row.Item("LAST_PASSWORD_CHANGE_DATE"))
                _IsPasswordChangeRequired = GetBooleanValue(row.Item("PASSWORD_CHANGE_REQ_FLAG"))
                _IsNetworkAccount = GetBooleanValue(row.Item("NETWORK_ACCOUNT_FLAG"))
                _MasterCustomerId = GetStringValue(row.Item("MASTER_CUSTOMER_ID"))
                _SubCustomerId = GetIntegerValue(row.Item("SUB_CUSTOMER_ID"))
                _PrimarySearchGroup = GetStringValue(row.Item("PRIMARY_SEARCH_GROUP"))
            End If
        End Sub

        ''' <summary>
        ''' Loads one row per organization unit, with its organization id and name, into the shared
        ''' view. Super users see every unit. Other users only see units linked to them through
        ''' psm_orgunit_member, which is joined to the organization on org_id and to the unit on
        ''' org_unit_id.
        ''' </summary>
        Private Sub LoadAuthorizedOrganizations()

            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' create the Select request object
            request = New SelectRequest("OrgUnit")

            With request
                .Tables.Add("app_organization")
                .Tables.Add("app_org_unit")
                .Tables("app_organization").ResultColumns.Add("org_id")
                .Tables("app_organization").ResultColumns.Add("org_name")
                .Tables("app_org_unit").ResultColumns.Add("org_unit_id")
                .Tables("app_org_unit").ResultColumns.Add("org_unit_name")
                Dim joinOrgOrgUnit As ITableJoin
                joinOrgOrgUnit = New TableJoin("OrgOrgUnit", "app_organization", "app_org_unit")
                joinOrgOrgUnit.ColumnJoins.Add("org_id", "org_id")
                .TableJoins.Add(joinOrgOrgUnit)

                If Not IsSuperUser() Then
                    ' Add the tables to show only authorized organization for the current user
                    .Tables.Add("psm_orgunit_member")
                    Dim joinOrgMember As ITableJoin
                    joinOrgMember = New TableJoin("OrgMember", "psm_orgunit_member", "app_organization")
                    joinOrgMember.ColumnJoins.Add("org_id", "org_id")
                    .TableJoins.Add(joinOrgMember)
                    Dim joinOrgUnitMember As ITableJoin
                    joinOrgUnitMember = New TableJoin("OrgUnitMember", "psm_orgunit_member", "app_org_unit")
                    joinOrgUnitMember.ColumnJoins.Add("org_unit_id", "org_unit_id")
                    .TableJoins.Add(joinOrgUnitMember)

                    ' The membership rows are filtered by this object's user id, which
                    ' LoadUserInfo took from the application context.
                    .Parameters.Add(New ParameterItem("psm_orgunit_member", "user_id", "user_id", UserId))
                End If

                ' This ordering lets Organizations collapse adjacent rows with the same org_id
                ' into one entry.
                .OrderByColumns.Add("app_organization", "org_id")
                .OrderByColumns.Add("app_org_unit", "org_unit_id")

            End With

            result = [Global].App.Execute(request)

            ' Load the result into the organizations view

            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                ' The view is replaced only on success. On failure the previous view stays in
                ' place, or Nothing on the first load.
                _dvAuthorizedOrganizations = New DataView(result.DataSet.Tables(0))
            End If
            ' Set whatever the outcome, so a failing query is not repeated on every property read.
            _IsOrgUnitsLoaded = True
        End Sub

        ''' <summary>
        ''' A super user is always an administrator. Any other user is one when any of five global
        ''' flags is granted (application designer, database designer, screen publishing, debug
        ''' tools, web services designer), or when either stored procedure reports an admin
        ''' accesspoint or admin screen. AndAlso stops at the first granted permission, so the
        ''' global permission query runs first. The stored procedures only run when needed, and the
        ''' screen check runs only when the accesspoint check returns False.
        ''' </summary>
        Private Sub DetermineAdministrativeRole()

            ' Whether user is Administrator or Not is defined by user having permission(group permission/user permission) 
            ' to at least one designer tool, admin access point or admin screen.

            ' if not superuser
            If Not IsSuperUser() Then
                ' If none of these gives permission then the user is not an administrator
                If CanUseApplicationDesigner = False AndAlso _
                CanUseDatabaseDesigner = False AndAlso _
                CanPublishScreens = False AndAlso _
                CanUseDebugTools = False AndAlso _
                CanUseWebServicesDesigner = False AndAlso _
                HasPermissionToAnyAdminAccessPoints = False AndAlso _
                HasPermissionToAnyAdminScreen = False Then
                    ' The role is marked determined here and the user is not an administrator.
                    _IsAdministrator = False
                    _IsAdministrativeRoleDetermined = True
                    Return
                End If
            End If

            ' Reached by super users and by users with at least one of those permissions.
            _IsAdministrator = True
            _IsAdministrativeRoleDetermined = True

        End Sub

        ''' <summary>
        ''' Calls usp_HasPermissionToAnyAdminScreen with the context user, the organization, the
        ''' unit and an output parameter. The output value is read from the ParameterValue column of
        ''' the first returned row and converted by GetBooleanValue, so only Y or y means True. No
        ''' rows, a failed call or any other value give False.
        ''' </summary>
        Private Function HasPermissionToAnyAdminScreen() As Boolean

            Dim request As IQueryRequest
            Dim storedProcedureRequest As IStoredProcedureRequest
            Dim result As IQueryResult
            Dim value As String = String.Empty

            ' create the stored procedure request object
            storedProcedureRequest = New StoredProcedureRequest("usp_HasPermissionToAnyAdminScreen")
            With storedProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("ip_user_id", [Global].App.Context.UserId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_id", _Orgid, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_unit_id", _OrgUnitid, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("op_has_permission", "", ParameterDirection.Output))
            End With

            ' create the request object
            If storedProcedureRequest IsNot Nothing Then


                request = New QueryRequest(storedProcedureRequest)

                ' call the stored procedure
                result = [Global].App.Execute(request)

                ' load the resulting records
                If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count > 0 AndAlso _
                    result.DataSet.Tables(0).Rows.Count > 0 Then
                    value = CType(result.DataSet.Tables(0).Rows(0)("ParameterValue"), String)
                End If
            End If
            Return GetBooleanValue(value)
        End Function

        ''' <summary>
        ''' Follows the same pattern as the admin screen check, calling
        ''' usp_HasPermissionToAnyAdminAccessPoints with the same inputs and reading the output the
        ''' same way; a failed call or missing row gives False.
        ''' </summary>
        Private Function HasPermissionToAnyAdminAccessPoints() As Boolean

            Dim request As IQueryRequest
            Dim storedProcedureRequest As IStoredProcedureRequest
            Dim result As IQueryResult
            Dim value As String = String.Empty


            ' create the stored procedure request object
            storedProcedureRequest = New StoredProcedureRequest("usp_HasPermissionToAnyAdminAccessPoints")
            With storedProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("ip_user_id", [Global].App.Context.UserId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_id", _Orgid, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("ip_org_unit_id", _OrgUnitid, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("op_has_permission", "", ParameterDirection.Output))
            End With

            ' create the request object
            If storedProcedureRequest IsNot Nothing Then

                request = New QueryRequest(storedProcedureRequest)

                ' call the stored procedure
                result = [Global].App.Execute(request)

                ' load the resulting records
                If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count > 0 AndAlso _
                    result.DataSet.Tables(0).Rows.Count > 0 Then
                    value = CType(result.DataSet.Tables(0).Rows(0)("ParameterValue"), String)
                End If
            End If
            Return GetBooleanValue(value)
        End Function

        ''' <summary>
        ''' Fetches all nine global designer flags in one round trip. It sends a union of nine
        ''' selects, one per flag column, and each returns that column's name as text only when an
        ''' active group of the user in this organization and unit has the flag set to Y. Each
        ''' returned row names one granted permission. Example: if only USE_DB_DESIGNER_FLAG is
        ''' granted, the result holds one row with that text, and only _CanUseDatabaseDesigner
        ''' becomes True.
        ''' </summary>
        Private Sub LoadGlobalPermissions()

            Dim request As IUnionSelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' create the union select request object
            request = New UnionSelectRequest("UnionSelectRequest")

            With request.SelectRequests
                .Add(GetGlobalPermissionRequest("USE_APP_DESIGNER_FLAG"))
                .Add(GetGlobalPermissionRequest("USE_DB_DESIGNER_FLAG"))
                .Add(GetGlobalPermissionRequest("PUBLISH_SCREENS_FLAG"))
                .Add(GetGlobalPermissionRequest("USE_DEBUG_TOOLS_FLAG"))
                .Add(GetGlobalPermissionRequest("USE_STYLE_DESIGNER_FLAG"))
                .Add(GetGlobalPermissionRequest("USE_WEB_DESIGNER_FLAG"))
                .Add(GetGlobalPermissionRequest("USE_UNIFIED_SEARCH_FLAG"))
                .Add(GetGlobalPermissionRequest("USE_WSD_FLAG"))
                .Add(GetGlobalPermissionRequest("PUBLISH_WEBSERVICE_FLAG"))
            End With

            ' The query runs first, then all nine flags are cleared. A reload after
            ' OnDatabaseChange therefore drops any revoked permission, and a flag with no returned
            ' row, or a failed query, stays False.
            result = [Global].App.Execute(request)

            ' reset the permissions first
            _CanUseApplicationDesigner = False
            _CanUseDatabaseDesigner = False
            _CanPublishScreens = False
            _CanUseDebugTools = False
            _CanUseVisualStyleDesigner = False
            _CanUseUnifiedSearch = False
            _CanUseWebServicesDesigner = False
            _CanPublishWebSErvices = False
            _CanUseWebDesigner = False

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    ' The first column holds the permission name produced by
                    ' GetGlobalPermissionRequest. It is upper-cased before matching, and unknown
                    ' text is ignored.
                    Select Case row(0).ToString.ToUpper()
                        Case "USE_APP_DESIGNER_FLAG"
                            _CanUseApplicationDesigner = True
                        Case "USE_DB_DESIGNER_FLAG"
                            _CanUseDatabaseDesigner = True
                        Case "PUBLISH_SCREENS_FLAG"
                            _CanPublishScreens = True
                        Case "USE_DEBUG_TOOLS_FLAG"
                            _CanUseDebugTools = True
                        Case "USE_STYLE_DESIGNER_FLAG"
                            _CanUseVisualStyleDesigner = True
                        Case "USE_WEB_DESIGNER_FLAG"
                            _CanUseWebDesigner = True
                        Case "USE_UNIFIED_SEARCH_FLAG"
                            _CanUseUnifiedSearch = True
                        Case "USE_WSD_FLAG"
                            _CanUseWebServicesDesigner = True
                        Case "PUBLISH_WEBSERVICE_FLAG"
                            _CanPublishWebSErvices = True
                    End Select
                Next
            End If

            ' mark as loaded regardless success or failure
            _IsGlobalPermissionsLoaded = True

        End Sub

        ''' <summary>
        ''' Builds one member of the union in LoadGlobalPermissions. The selected value is not a
        ''' table column but a parameter whose name and value are both the flag's column name. It is
        ''' wrapped in a one-item addition expression aliased StringConcat, so every member returns
        ''' a single column with the same alias and the members can be combined. Distinct collapses
        ''' several qualifying groups into one row.
        ''' </summary>
        Private Function GetGlobalPermissionRequest(ByVal PermissionColumn As String) As ISelectRequest

            Dim joinOrgMember As ITableJoin
            Dim joinOrgUnitMember As ITableJoin
            Dim joinGroupIdMember As ITableJoin
            Dim request As ISelectRequest = Nothing

            Dim ParmItem As IParameterItem
            Dim _StringConcatExpression As SqlBinaryExpression
            ParmItem = New ParameterItem(String.Empty, String.Empty, PermissionColumn, PermissionColumn)

            _StringConcatExpression = New SqlBinaryExpression(SqlBinaryMathOperators.Addition)
            _StringConcatExpression.Alias = "StringConcat"

            _StringConcatExpression.Items.Add(ParmItem.ConstructParameterExpression())

            ' create the Select request object
            request = New SelectRequest(PermissionColumn + "GlobalPermissions")
            With request
                .Distinct = True
                .Parameters.Add(ParmItem)
                .SelectExpressions.Add(_StringConcatExpression)

                .Tables.Add("PSM_GROUP")
                .Tables.Add("PSM_GROUP_MEMBER")
                ' Group and membership rows are matched on organization, unit and group id
                ' together, through three joins between the same two tables.
                joinOrgMember = New TableJoin("OrgMember", "PSM_GROUP", "PSM_GROUP_MEMBER")
                joinOrgMember.ColumnJoins.Add("ORG_ID", "ORG_ID")
                .TableJoins.Add(joinOrgMember)
                joinOrgUnitMember = New TableJoin("OrgUnitMember", "PSM_GROUP", "PSM_GROUP_MEMBER")
                joinOrgUnitMember.ColumnJoins.Add("ORG_UNIT_ID", "ORG_UNIT_ID")
                .TableJoins.Add(joinOrgUnitMember)
                joinGroupIdMember = New TableJoin("GroupIdMember", "PSM_GROUP", "PSM_GROUP_MEMBER")
                joinGroupIdMember.ColumnJoins.Add("GROUP_ID", "GROUP_ID")
                .TableJoins.Add(joinGroupIdMember)

                ' Parameter names are prefixed with the flag column so they stay distinct across
                ' the nine requests sent as one union. For USE_WSD_FLAG, the organization filter
                ' is named USE_WSD_FLAGORG_ID and the flag filter USE_WSD_FLAGFLAG.
                .Parameters.Add(New ParameterItem("PSM_GROUP", "ACTIVE_FLAG", PermissionColumn + "ACTIVE_FLAG", "Y"))
                .Parameters.Add(New ParameterItem("PSM_GROUP", "ORG_ID", PermissionColumn + "ORG_ID", _Orgid))
                .Parameters.Add(New ParameterItem("PSM_GROUP", "ORG_UNIT_ID", PermissionColumn + "ORG_UNIT_ID", _OrgUnitid))
                ' Filters on the column named by PermissionColumn itself, so a row comes back only
                ' when the group grants that flag.
                .Parameters.Add(New ParameterItem("PSM_GROUP", PermissionColumn, PermissionColumn + "FLAG", "Y"))
                .Parameters.Add(New ParameterItem("PSM_GROUP_MEMBER", "USER_ID", PermissionColumn + "USER_ID", [Global].App.Context.UserId))

            End With
            Return request
        End Function

        ''' <summary>
        ''' A new collection is created before the query, so a reload replaces the list rather than
        ''' adding to it. A failed query leaves the list empty, and it still counts as loaded
        ''' because the field is no longer Nothing. The other collection loaders below follow the
        ''' same pattern.
        ''' </summary>
        Private Sub LoadOverridableApplications()

            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' Make sure the collection is empty before we start adding to it.
            _OverridableApplications = New StringCollection

            ' create the Select request object
            request = New SelectRequest("Applications")
            With request
                .Tables.Add("psm_application")
                .Tables("psm_application").ResultColumns.Add("application")
                .Parameters.Add(New ParameterItem("psm_application", "active_flag", "pactive_flag", "Y"))
                .Parameters.Add(New ParameterItem("psm_application", "override_security_flag", "poverride_security_flag", "Y"))
            End With
            result = [Global].App.Execute(request)

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    _OverridableApplications.Add(row.Item("application").ToString.ToUpper)
                Next
            End If
        End Sub

        ''' <summary>
        ''' This function will load all the Screen applications that are Active, Standalone and non Administrative
        ''' </summary>
        Private Sub LoadAdvanceSearchAvailableApplications()

            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' Make sure the collection is empty before we start adding to it.
            _ApplicationForAdvanceSearch = New StringCollection

            ' create the Select request object
            request = New SelectRequest("PSM_APPLICATION")
            With request
                .Tables.Add("PSM_APPLICATION")
                .Tables("psm_application").ResultColumns.Add("application")
                ' All five conditions must hold together; for example, an active standalone screen
                ' with ADMINISTRATIVE_FLAG set to Y is excluded.
                .Parameters.Add("PSM_APPLICATION", "APPLICATION_TYPE_CODE", "pAPPLICATION_TYPE_CODE", "SCREEN")
                .Parameters.Add("PSM_APPLICATION", "ACTIVE_FLAG", "pACTIVE_FLAG", "Y")
                .Parameters.Add("PSM_APPLICATION", "STANDALONE_FLAG", "pSTANDALONE_FLAG", "Y")
                .Parameters.Add("PSM_APPLICATION", "ADMINISTRATIVE_FLAG", "pADMINISTRATIVE_FLAG", "N")
                .Parameters.Add("PSM_APPLICATION", "ADVANCE_SEARCH_FLAG", "pADVANCE_SEARCH_FLAG", "Y")
            End With

            result = [Global].App.Execute(request)

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    _ApplicationForAdvanceSearch.Add(row.Item("application").ToString.ToUpper)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Collects every application permission the context user holds through an active group in
        ''' the current organization and unit. Membership and permission rows must share
        ''' organization, unit and group id, and the application must be active and must not
        ''' override security. Each row becomes an APPLICATION|PERMISSION_CODE key.
        ''' </summary>
        Private Sub LoadApplicationPermissions()

            Dim joinOrgMember As ITableJoin
            Dim joinOrgUnitMember As ITableJoin
            Dim joinGroupIdMember As ITableJoin
            Dim joinApplicationMember As ITableJoin
            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' Make sure the collection is empty before we start adding to it.
            _ApplicationPermissions = New StringCollection

            ' create the Select request object
            request = New SelectRequest("ApplicationPermissions")
            With request
                .Distinct = True
                .Tables.Add("psm_group")
                .Tables.Add("psm_group_member")
                .Tables.Add("psm_application_permission")
                .Tables.Add("psm_application")
                .Tables("psm_application_permission").ResultColumns.Add("application")
                .Tables("psm_application_permission").ResultColumns.Add("permission_code")
                joinOrgMember = New TableJoin("OrgMember", "psm_group", "psm_group_member")
                joinOrgMember.ColumnJoins.Add("org_id", "org_id")
                .TableJoins.Add(joinOrgMember)
                joinOrgUnitMember = New TableJoin("OrgUnitMember", "psm_group", "psm_group_member")
                joinOrgUnitMember.ColumnJoins.Add("org_unit_id", "org_unit_id")
                .TableJoins.Add(joinOrgUnitMember)
                joinGroupIdMember = New TableJoin("GroupIdMember", "psm_group", "psm_group_member")
                joinGroupIdMember.ColumnJoins.Add("group_id", "group_id")
                .TableJoins.Add(joinGroupIdMember)
                ' The join variables are reused for a second set of joins. Each earlier join
                ' object was already added to the request, so assigning a new one to the variable
                ' does not remove it.
                joinOrgMember = New TableJoin("OrgMember", "psm_group_member", "psm_application_permission")
                joinOrgMember.ColumnJoins.Add("org_id", "org_id")
                .TableJoins.Add(joinOrgMember)
                joinOrgUnitMember = New TableJoin("OrgUnitMember", "psm_group_member", "psm_application_permission")
                joinOrgUnitMember.ColumnJoins.Add("org_unit_id", "org_unit_id")
                .TableJoins.Add(joinOrgUnitMember)
                joinGroupIdMember = New TableJoin("GroupIdMember", "psm_group_member", "psm_application_permission")
                joinGroupIdMember.ColumnJoins.Add("group_id", "group_id")
                .TableJoins.Add(joinGroupIdMember)
                joinApplicationMember = New TableJoin("ApplicationMember", "psm_application", "psm_application_permission")
                joinApplicationMember.ColumnJoins.Add("application", "application")
                .TableJoins.Add(joinApplicationMember)
                .Parameters.Add(New ParameterItem("psm_group", "active_flag", "pgactive_flag", "Y"))
                .Parameters.Add(New ParameterItem("psm_application", "active_flag", "pactive_flag", "Y"))
                ' Override applications are left out because HasApplicationPermission grants them
                ' before this list is consulted.
                .Parameters.Add(New ParameterItem("psm_application", "override_security_flag", "poverride_security_flag", "N"))
                .Parameters.Add(New ParameterItem("psm_application_permission", "org_id", "porg_id", _Orgid))
                .Parameters.Add(New ParameterItem("psm_application_permission", "org_unit_id", "porg_unit_id", _OrgUnitid))
                .Parameters.Add(New ParameterItem("psm_group_member", "user_id", "puser_id", [Global].App.Context.UserId))
            End With
            result = [Global].App.Execute(request)

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    ' Both parts are upper-cased to match the key HasApplicationPermission builds;
                    ' for example orders and view become ORDERS|VIEW.
                    _ApplicationPermissions.Add(row.Item("application").ToString.ToUpper & "|" & row.Item("permission_code").ToString.ToUpper)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Lists active SCREEN applications whose enforce_segmentation is Y. The query has no user,
        ''' organization or unit filter, so the result is the same for every user.
        ''' </summary>
        Private Sub LoadApplicationPermissionsForSegmentation()

            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' Make sure the collection is empty before we start adding to it.
            _ApplicationPermissionsForSegmentation = New StringCollection

            ' create the Select request object
            request = New SelectRequest("ApplicationPermissionsForSegmentation")
            With request
                .Distinct = True
                .Tables.Add("psm_application")
                .Tables("psm_application").ResultColumns.Add("application")
                .Parameters.Add(New ParameterItem("psm_application", "active_flag", "pactive_flag", "Y"))
                .Parameters.Add(New ParameterItem("psm_application", "enforce_segmentation", "penforce_segmentation", "Y"))
                .Parameters.Add(New ParameterItem("psm_application", "application_type_code", "papplication_type_code", "SCREEN"))
            End With
            result = [Global].App.Execute(request)

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    ' The Contains check keeps each upper-cased name once, even if returned names
                    ' differ only in case.
                    If Not _ApplicationPermissionsForSegmentation.Contains(row.Item("application").ToString.ToUpper) Then
                        _ApplicationPermissionsForSegmentation.Add(row.Item("application").ToString.ToUpper)
                    End If
                Next
            End If

        End Sub

        ''' <summary>
        ''' Uses the same join pattern as LoadApplicationPermissions, but over accesspoint
        ''' permissions. It takes the user's active groups in the current organization and unit,
        ''' joins them to psm_accesspoint on accesspoint_code, and keeps only active accesspoints.
        ''' </summary>
        Private Sub LoadAccesspointPermissions()

            Dim joinOrgMember As ITableJoin
            Dim joinOrgUnitMember As ITableJoin
            Dim joinGroupIdMember As ITableJoin
            Dim joinAccesspointMember As ITableJoin
            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' Make sure the collection is empty before we start adding to it.
            _AccessPointPermissions = New StringCollection

            ' create the Select request object
            request = New SelectRequest("ApplicationPermissions")
            With request
                .Distinct = True
                .Tables.Add("psm_group")
                .Tables.Add("psm_group_member")
                .Tables.Add("psm_accesspoint_permission")
                .Tables.Add("psm_accesspoint")
                .Tables("psm_accesspoint").ResultColumns.Add("accesspoint_code")
                joinOrgMember = New TableJoin("OrgMember", "psm_group", "psm_group_member")
                joinOrgMember.ColumnJoins.Add("org_id", "org_id")
                .TableJoins.Add(joinOrgMember)
                joinOrgUnitMember = New TableJoin("OrgUnitMember", "psm_group", "psm_group_member")
                joinOrgUnitMember.ColumnJoins.Add("org_unit_id", "org_unit_id")
                .TableJoins.Add(joinOrgUnitMember)
                joinGroupIdMember = New TableJoin("GroupIdMember", "psm_group", "psm_group_member")
                joinGroupIdMember.ColumnJoins.Add("group_id", "group_id")
                .TableJoins.Add(joinGroupIdMember)
                joinOrgMember = New TableJoin("OrgMember", "psm_group_member", "psm_accesspoint_permission")
                joinOrgMember.ColumnJoins.Add("org_id", "org_id")
                .TableJoins.Add(joinOrgMember)
                joinOrgUnitMember = New TableJoin("OrgUnitMember", "psm_group_member", "psm_accesspoint_permission")
                joinOrgUnitMember.ColumnJoins.Add("org_unit_id", "org_unit_id")
                .TableJoins.Add(joinOrgUnitMember)
                joinGroupIdMember = New TableJoin("GroupIdMember", "psm_group_member", "psm_accesspoint_permission")
                joinGroupIdMember.ColumnJoins.Add("group_id", "group_id")
                .TableJoins.Add(joinGroupIdMember)
                joinAccesspointMember = New TableJoin("AccesspointMember", "psm_accesspoint", "psm_accesspoint_permission")
                joinAccesspointMember.ColumnJoins.Add("accesspoint_code", "accesspoint_code")
                .TableJoins.Add(joinAccesspointMember)
                .Parameters.Add(New ParameterItem("psm_group", "active_flag", "pgactive_flag", "Y"))
                .Parameters.Add(New ParameterItem("psm_accesspoint_permission", "org_id", "porg_id", _Orgid))
                .Parameters.Add(New ParameterItem("psm_accesspoint_permission", "org_unit_id", "porg_unit_id", _OrgUnitid))
                .Parameters.Add(New ParameterItem("psm_group_member", "user_id", "puser_id", [Global].App.Context.UserId))
                .Parameters.Add(New ParameterItem("psm_accesspoint", "active_flag", "pactive_flag", "Y"))
            End With
            result = [Global].App.Execute(request)

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    _AccessPointPermissions.Add(row.Item("accesspoint_code").ToString.ToUpper)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Loads every accesspoint whose active_flag is N, with no user filter;
        ''' HasAccesspointPermission treats these codes as open to all users.
        ''' </summary>
        Private Sub LoadInAcitiveAccesspoints()

            Dim request As ISelectRequest = Nothing
            Dim result As IQueryResult = Nothing

            ' Make sure the collection is empty before we start adding to it.
            _InActiveAccessPointPermissions = New StringCollection

            ' create the Select request object
            request = New SelectRequest("ApplicationPermissions")
            With request

                .Tables.Add("psm_accesspoint")
                .Tables("psm_accesspoint").ResultColumns.Add("accesspoint_code")

                .Parameters.Add(New ParameterItem("psm_accesspoint", "active_flag", "pactive_flag", "N"))

            End With
            result = [Global].App.Execute(request)

            ' load the resulting records
            If result.Success AndAlso result.DataSet IsNot Nothing AndAlso result.DataSet.Tables.Count = 1 Then
                For Each row As DataRow In result.DataSet.Tables(0).Rows
                    _InActiveAccessPointPermissions.Add(row.Item("accesspoint_code").ToString.ToUpper)
                Next
            End If

        End Sub

#End Region

        ''' <summary>
        ''' Receives the response to UpdateStatistics and does nothing with it, so the outcome of
        ''' the asynchronous update is not observed here.
        ''' </summary>
        Private Sub AsynchronousResponseHandler(ByVal message As IMessage, ByVal responseProvider As IMessageProvider)

        End Sub

#Region "HelperFunctions"
        ''' <summary>
        ''' Maps a database flag to Boolean: null, and anything other than Y or y, gives False. The
        ''' admin stored procedure checks also pass their output strings through here.
        ''' </summary>
        Private Function GetBooleanValue(ByVal Value As Object) As Boolean
            If Value Is DBNull.Value Then Return False
            If Value.ToString.ToUpper = "Y" Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Nulls become an empty string, so the profile fields hold strings rather than DBNull.
        ''' </summary>
        Private Function GetStringValue(ByVal Value As Object) As String
            If Value Is DBNull.Value Then Return ""
            Return Value.ToString
        End Function

        ''' <summary>
        ''' A null date becomes Date's default value, the earliest Date, which IsPasswordExpired
        ''' then treats as long past.
        ''' </summary>
        Private Function GetDateValue(ByVal Value As Object) As Date
            If Value Is DBNull.Value Then Return Nothing
            Return CDate(Value)
        End Function

        ''' <summary>
        ''' Nulls become 0. Other values go through CInt, which rounds a fractional value rather
        ''' than cutting it off.
        ''' </summary>
        Private Function GetIntegerValue(ByVal Value As Object) As Integer
            If Value Is DBNull.Value Then Return 0
            Return CInt(Value)
        End Function
#End Region

    End Class


End Namespace
