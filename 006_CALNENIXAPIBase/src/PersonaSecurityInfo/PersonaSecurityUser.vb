#Region " Namespace Imports "
Imports System.Runtime.Serialization
Imports System.Text.RegularExpressions
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.Base.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports CALNENIX.Interfaces
Imports CALNENIX.InstallationDatabase
Imports CALNENIX.Messaging
Imports CALNENIX.Server.BusinessMessages
Imports CALNENIX.Server.BusinessMessages.SecurityManagement
Imports CALNENIX.Security
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Base.PublicOptionInfo
Imports DeleteRequest = CALNENIX.SqlObjects.DeleteRequest
Imports UpdateRequest = CALNENIX.SqlObjects.UpdateRequest

#End Region

Namespace PersonaSecurityInfo

	<Serializable()> _
	Public Class PersonaSecurityUser : Inherits CALNENIX.API.Generated.PersonaSecurityInfo.PersonaSecurityUser

#Region " Class Fields "

		Private _CurrentPassword As String = ""
		Private _NewPassword As String = ""
		Private _NewPasswordConfirmed As String = ""


		' Global working sets (valid for the logged user only)
		Private _NonMemberGroups As IPersonaSecurityGroups
		Private _NonMemberPersonas As IPersonaSecurityPersonas
		Private _MemberAccesspoints As IPersonaSecurityAccesspoints
		Private _CanPublishScreens As Boolean
		Private _CanUseApplicationDesigner As Boolean
		Private _CanUseDatabaseDesigner As Boolean
		Private _CanUseDebugTools As Boolean
		Private _IsGlobalPermissionsPopulated As Boolean
		Private _MemberApplicationPermissions As IPersonaSecurityApplicationPermissions


		Private _IsAdminUserChecked As Boolean
		Private _IsAdministrator As Boolean

		' Norrero-2504: If User can view any Admin Screen or not
		Private _HasPermissionToAnyAdminScreen As Boolean = False
		' Norrero-13522
		Private _HasPermissionToAnyAdminAccessPoints As Boolean = False

		' Flag indicating whether the User need to be refresh from database
		Private _RefreshRecord As Boolean
		' Customer ID key which include master_customer_id and sub_customer_id columns
		Private _userCustomerID As String = String.Empty
		Private _PrimarySearchGroupName As String = String.Empty
		' User Synchronization
		Private _SyncUserOperation As String = String.Empty
		Private _ManagedUsersList As ArrayList
		Private _boolRemovingNetworkUser As Boolean = False

#End Region

#Region " Constructors "

		''' <summary>
		''' Constructor
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Constructor
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Constructor
		''' </summary>
		''' <param name="Container"></param>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Constructor
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Constructor
		''' </summary>
		''' <param name="Schema"></param>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region


#Region " Public methods "

		''' <summary>
		''' CreateDefaultPassword
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub CreateDefaultPassword()
			CreateDefaultPassword(UserId)
		End Sub

		''' <summary>
		''' CreateDefaultPassword
		''' </summary>
		''' <param name="NewPassword"></param>
		''' <remarks></remarks>
		Public Overrides Sub CreateDefaultPassword(ByVal NewPassword As String)
			If String.IsNullOrEmpty(NewPassword) Then
				NewPassword = UserId
			End If
			If Not (NetworkAccountFlag) AndAlso String.IsNullOrEmpty(EncryptedPassword) Then
				CreateDefaultPasswordCore(NewPassword)
			End If
			If Not (NetworkAccountFlag) AndAlso IsAdministrator = True Then
				UpdateEncryptedPassword(String.Empty)
			End If
		End Sub

		''' <summary>
		''' UnAssignPersonaAll
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub UnAssignPersonaAll()
			'-- Do not use foreach construct to iterate as you are removing
			'-- items from collection
			For i As Integer = 0 To Me.MemberPersonas.Count - 1
				UnAssignPersona(Me.MemberPersonas(0).PersonaCode)
			Next
		End Sub

		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			SetReadOnly(Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsAdministrator)
			SetEditability()
		End Sub

		''' <summary>
		''' Declares method which is called when the object is completely filled.
		''' </summary>
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			SetReadOnly(Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsAdministrator)
			Me.ReadOnly("IsPasswordChangeRequired") = Not ((Not NetworkAccountFlag) AndAlso (Not IsPasswordChangeRequired))
			SetEditability()
			_RefreshRecord = False
		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()

			LastPasswordChangeDate = [Global].App.ServerDateTime
			IsPasswordChangeRequired = True

			If Me.MemberOrganizations.Count = 0 Then
				Dim org As IPersonaSecurityOrganizationMember = Me.MemberOrganizations.CreateNew
				With org
					.UserId = UserId
					.OrganizationId = Me.BusinessContext.OrgId
					.OrganizationUnitId = Me.BusinessContext.OrgUnitId
					.DefaultFlag = True
				End With
				Me.MemberOrganizations.Add(org)
			End If

		End Sub

		''' <summary>
		''' ChangePassword
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overrides Function ChangePassword() As Boolean
			ValidatePassword()
			If ValidationIssues.Count = 0 Then
				If ChangePasswordCore() Then
					LastPasswordChangeDate = [Global].App.ServerDateTime
					Me.ReadOnly("IsPasswordChangeRequired") = False
					IsPasswordChangeRequired = False
					Return True
				End If
			End If

			Return False
		End Function

		''' <summary>
		''' ResetPassword
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub ResetPassword()
			ResetPassword(UserId)
		End Sub

		''' <summary>
		''' ResetPassword
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub ResetPassword(ByVal NewPassword As String)
			If Not IsNewObjectFlag AndAlso Not (IsDirty) AndAlso Not (NetworkAccountFlag) Then
				If ResetPasswordCore(NewPassword) Then
					If UserId.ToLower <> [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToLower Then
						IsPasswordChangeRequired = True
					End If
					LastPasswordChangeDate = [Global].App.ServerDateTime
					If UserId.ToLower = [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToLower Then
						[Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).SetUserData(NewPassword)
					End If
				End If
			End If
		End Sub

		''' <summary>
		''' Sets the specified Organization member to be a default organization.
		''' </summary>
		''' <param name="OrgId"></param>
		''' <param name="OrgUnitId"></param>
		''' <remarks>Find the original default organization and reset its DefaultFlag</remarks>
		Public Overrides Sub SetAsDefaultOrganization(ByVal OrgId As String, ByVal OrgUnitId As String)
			For Each m As IPersonaSecurityOrganizationMember In Me.MemberOrganizations
				If m.OrganizationId = OrgId AndAlso m.OrganizationUnitId = OrgUnitId Then
					If Not (m.DefaultFlag) Then
						m.DefaultFlag = True
					End If
				Else
					If m.DefaultFlag Then
						'-- Only one DefaultFlag entry allowed per user
						'-- Turn off defaultFlag for other entry
						m.DefaultFlag = False
					End If
				End If
			Next
		End Sub

		''' <summary>
		''' Sets the specified Persona as the default for this user.
		''' </summary>
		''' <param name="OrgId"></param>
		''' <param name="OrgUnitId"></param>
		''' <param name="PersonaCode"></param>
		''' <remarks></remarks>
		Public Overrides Sub SetAsDefaultPersona(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal PersonaCode As String)
			For Each m As IPersonaSecurityPersonaMember In Me.MemberPersonas
				If m.OrganizationId = OrgId AndAlso m.OrganizationUnitId = OrgUnitId AndAlso m.PersonaCode = PersonaCode Then
					If Not (m.IsDefaultPersona) Then
						m.IsDefaultPersona = True
					End If
				Else
					If m.IsDefaultPersona Then
						'-- Only one DefaultFlag entry allowed per user
						'-- Turn off defaultFlag for other entry
						m.IsDefaultPersona = False
					End If
				End If
			Next
		End Sub

		''' <summary>
		''' SynchronizeWithBOEnvironment
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub SynchronizeWithBOEnvironment()
			CALNENIX.ThirdPartyInterfaces.BusinessObjectsSecurityManagement.SynchronizeUser(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, Me)
		End Sub

		''' <summary>
		''' SynchronizeWithPIDBEnvironment
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub SynchronizeWithPIDBEnvironment()
			If Not String.IsNullOrEmpty(_SyncUserOperation) Then
				If InstalationDBSecurityManagement.EnableDatabaseFilter Then
					InstalationDBSecurityManagement.SynchronizeUser(Me.NetworkId, Me.AccountExpirationDate, _SyncUserOperation)
					_SyncUserOperation = String.Empty
				End If
			End If
		End Sub

		''' <summary>
		''' Validate
		''' </summary>
		''' <remarks></remarks>
		Public Overrides Sub Validate()
			MyBase.Validate()

			NoOrganizationAssignedIssue.Assert(Me.MemberOrganizations.Count = 0, Me)
			UserIDNotUnique.Assert(Not (IsCustomerIDUnique()), Me)

			'If the Active flag changed then the user synchronization must be performed fox BO and Pidb anyway.
			' For Pidb we need the info if the user was added or deleted from the Pidb synchronization table.
			' There are checks in synchronizeWithPidbEvironmment for the PidbFiler, SERVER flag and if the user is Network or not. 
			'And the syncUserOperation must be set manually because is value different than EDIT which is done in SynchronizeWithFatEnvironment
			' Norrero-13482 Use JSC expirationDate check if active flag checked
			If Me.IsNewObjectFlag Then
				If ActiveFlag Then
					'CALNENIX-2592
					If AccountExpirationDate = Date.MinValue OrElse (Not AccountExpirationDate = Date.MinValue AndAlso AccountExpirationDate >= App.ServerDateTime.Date) Then
						_SyncUserOperation = "ADD"
					End If
				End If
			ElseIf IsPropertyValueChanged("ActiveFlag") OrElse IsPropertyValueChanged("AccountExpirationDate") OrElse AccountExpirationDate <> GetOriginalPropertyValue("AccountExpirationDate") Then
				' Norrero-13482 Use JSC expirationDate check if active flag checked
				If ActiveFlag Then
					If AccountExpirationDate = Date.MinValue OrElse (Not AccountExpirationDate = Date.MinValue AndAlso AccountExpirationDate >= App.ServerDateTime.Date) Then
						_SyncUserOperation = "ADD"
						Return
					End If
				End If
				_SyncUserOperation = "DELETE"
			End If

		End Sub

		Public Overrides Sub RefreshUser()
			_IsGlobalPermissionsPopulated = False
			_IsAdminUserChecked = False
			_RefreshRecord = True
		End Sub

		'Norrero-12010
		Public Overrides Function GetMemberGroupAssignment() As DataTable

			Dim resultSet As IResultSet
			Dim sb As New System.Text.StringBuilder()
			Dim unpackedDs As System.Data.DataSet = Nothing
			Dim dt As DataTable = Nothing

			If ([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser) Then
				' Norrero-11508 return all groups and highlight groups assigned just in the logged Organization
				sb.Append("SELECT *,'Y' AS [LoggedUserSelection] FROM PSM_GROUP_MEMBER_VW WHERE user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" ORDER BY org_id, org_unit_id, group_id")
			Else
				sb.Append("SELECT ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" ,GroupMember.org_id, GroupMember.org_unit_id,GroupMember.group_id, ")
				sb.Append(" GroupMember.group_name,GroupView.Selection, GroupMember.Active_Flag, GroupMember.LoggedUserSelection from  ") '-- GroupMember.LoggedUserSelection
				'-- GroupMember
				sb.Append(vbTab & vbTab & "(SELECT pom.user_id, pg.org_id, pg.org_unit_id, pg.group_id, pg.group_name, ")
				sb.Append(" " & vbTab & "CASE  pom.user_id WHEN ") '-- Norrero-11508 add general condition when user is not member in PSM_GROUP_MEMBER(NewGroups scenario) 
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append("     THEN 'Y' ELSE 'N' END AS [LoggedUserSelection], pg.ACTIVE_FLAG  ") '-- Norrero-11508 add LoggedUserSelection
				sb.Append(" " & vbTab & "FROM psm_group pg (NOLOCK) INNER JOIN psm_orgunit_member pom (NOLOCK)   ")
				sb.Append(" " & vbTab & "ON pg.org_id = pom.org_id AND pg.org_unit_id = pom.org_unit_id ")
				sb.Append(" " & vbTab & "WHERE")
				sb.Append(" " & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "user_id = ")
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append(" " & vbTab & vbTab & "AND")
				sb.Append(" " & vbTab & vbTab & "EXISTS (SELECT 1 FROM psm_group_member  (NOLOCK)  ") '-- Norrero-11508 Add NOLOCK
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  WHERE org_id = pg.org_id AND org_unit_id = pg.org_unit_id AND group_id = pg.group_id AND user_id =")
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  )")
				sb.Append(" " & vbTab & vbTab & ")")
				sb.Append(" " & vbTab & vbTab & "OR")
				sb.Append(" " & vbTab & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" " & vbTab & vbTab & "AND pg.ACTIVE_FLAG  = 'Y' AND ")
				sb.Append(" " & vbTab & vbTab & "NOT EXISTS (SELECT 1 FROM psm_group_member  (NOLOCK)  ")
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  WHERE org_id = pg.org_id AND org_unit_id = pg.org_unit_id AND group_id = pg.group_id AND user_id = ")
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  )")
				sb.Append(" " & vbTab & vbTab & "AND")
				sb.Append(" " & vbTab & vbTab & "EXISTS (SELECT 1 FROM psm_group_member  (NOLOCK) ")
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  WHERE org_id = pg.org_id AND org_unit_id = pg.org_unit_id AND group_id = pg.group_id AND user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  )")
				sb.Append(" " & vbTab & vbTab & ")")
				sb.Append(" " & vbTab & ")) GroupMember ")
				sb.Append(" " & vbTab & "INNER JOIN ")
				'-- GroupView
				sb.Append(" " & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "SELECT * FROM PSM_GROUP_MEMBER_VW WHERE user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" " & vbTab & ")GroupView ")
				sb.Append(" " & vbTab & "ON GroupMember.org_id = GroupView.org_id AND GroupMember.org_unit_id = GroupView.org_unit_id ")
				sb.Append(" " & vbTab & "AND GroupMember.group_id = GroupView.group_id")
				sb.Append(" ORDER BY GroupMember.org_id, GroupMember.org_unit_id, GroupMember.group_id")

			End If
			resultSet = App.GetData(New DataAccess.SimpleRequest("T1", sb.ToString(), Nothing))
			unpackedDs = resultSet.Unpack()

			If Not unpackedDs Is Nothing _
					AndAlso Not unpackedDs.Tables Is Nothing _
					AndAlso unpackedDs.Tables.Count = 1 _
					AndAlso Not unpackedDs.Tables(0).Rows Is Nothing _
					AndAlso unpackedDs.Tables(0).Rows.Count > 0 Then
				dt = unpackedDs.Tables(0)
			End If
			Return dt
		End Function

		'Norrero-13793
		Public Overrides Function GetMemberGroupAssignmentOrgID(ByVal OrgID As String) As DataTable

			Dim resultSet As IResultSet
			Dim sb As New System.Text.StringBuilder()
			Dim unpackedDs As System.Data.DataSet = Nothing
			Dim dt As DataTable = Nothing

			If ([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser) Then
				' Norrero-11508 return all groups and highlight groups assigned just in the logged Organization
				sb.Append("SELECT *,'Y' AS [LoggedUserSelection] FROM PSM_GROUP_MEMBER_VW WHERE user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" AND ORG_ID = ")
				sb.Append(Common.Functions.QuoteString(OrgID))
				sb.Append(" AND ACTIVE_FLAG  = 'Y' ORDER BY org_id, org_unit_id, group_id")
			Else
				sb.Append("SELECT ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" ,GroupMember.org_id, GroupMember.org_unit_id,GroupMember.group_id, ")
				sb.Append(" GroupMember.group_name,GroupView.Selection, GroupMember.Active_Flag, GroupMember.LoggedUserSelection from  ") '-- GroupMember.LoggedUserSelection
				'-- GroupMember
				sb.Append(vbTab & vbTab & "(SELECT pom.user_id, pg.org_id, pg.org_unit_id, pg.group_id, pg.group_name, ")
				sb.Append(" " & vbTab & "CASE  pom.user_id WHEN ") '-- Norrero-11508 add general condition when user is not member in PSM_GROUP_MEMBER(NewGroups scenario) 
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append("     THEN 'Y' ELSE 'N' END AS [LoggedUserSelection], pg.ACTIVE_FLAG  ") '-- Norrero-11508 add LoggedUserSelection
				sb.Append(" " & vbTab & "FROM psm_group pg (NOLOCK) INNER JOIN psm_orgunit_member pom (NOLOCK)   ")
				sb.Append(" " & vbTab & "ON pg.org_id = pom.org_id AND pg.org_unit_id = pom.org_unit_id ")
				sb.Append(" " & vbTab & "WHERE")
				sb.Append(" " & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "user_id = ")
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append(" " & vbTab & vbTab & "AND pg.ACTIVE_FLAG  = 'Y' AND ")
				sb.Append(" " & vbTab & vbTab & "EXISTS (SELECT 1 FROM psm_group_member  (NOLOCK)  ") '-- Norrero-11508 Add NOLOCK
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  WHERE org_id = pg.org_id AND org_unit_id = pg.org_unit_id AND group_id = pg.group_id AND user_id =")
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  )")
				sb.Append(" " & vbTab & vbTab & ")")
				sb.Append(" " & vbTab & vbTab & "OR")
				sb.Append(" " & vbTab & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" " & vbTab & vbTab & "AND pg.ACTIVE_FLAG  = 'Y' AND ")
				sb.Append(" " & vbTab & vbTab & "NOT EXISTS (SELECT 1 FROM psm_group_member  (NOLOCK)  ")
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  WHERE org_id = pg.org_id AND org_unit_id = pg.org_unit_id AND group_id = pg.group_id AND user_id = ")
				sb.Append(Common.Functions.QuoteString([Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId.ToString))
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  )")
				sb.Append(" " & vbTab & vbTab & "AND")
				sb.Append(" " & vbTab & vbTab & "EXISTS (SELECT 1 FROM psm_group_member  (NOLOCK) ")
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  WHERE org_id = pg.org_id AND org_unit_id = pg.org_unit_id AND group_id = pg.group_id AND user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" " & vbTab & vbTab & vbTab & vbTab & "  )")
				sb.Append(" " & vbTab & vbTab & ")")
				sb.Append(" " & vbTab & ")) GroupMember ")
				sb.Append(" " & vbTab & "INNER JOIN ")
				'-- GroupView
				sb.Append(" " & vbTab & "(")
				sb.Append(" " & vbTab & vbTab & "SELECT * FROM PSM_GROUP_MEMBER_VW WHERE user_id = ")
				sb.Append(Common.Functions.QuoteString(UserId.ToString))
				sb.Append(" " & vbTab & ")GroupView ")
				sb.Append(" " & vbTab & "ON GroupMember.org_id = GroupView.org_id AND GroupMember.org_unit_id = GroupView.org_unit_id ")
				sb.Append(" " & vbTab & "AND GroupMember.group_id = GroupView.group_id")
				sb.Append("     WHERE GROUPMEMBER.ORG_ID = ")
				sb.Append(Common.Functions.QuoteString(OrgID))
				sb.Append(" ORDER BY GroupMember.org_id, GroupMember.org_unit_id, GroupMember.group_id")
			End If
			resultSet = App.GetData(New DataAccess.SimpleRequest("T1", sb.ToString(), Nothing))
			unpackedDs = resultSet.Unpack()

			If Not unpackedDs Is Nothing _
					AndAlso Not unpackedDs.Tables Is Nothing _
					AndAlso unpackedDs.Tables.Count = 1 _
					AndAlso Not unpackedDs.Tables(0).Rows Is Nothing _
					AndAlso unpackedDs.Tables(0).Rows.Count > 0 Then
				dt = unpackedDs.Tables(0)
			End If
			Return dt
		End Function

		''' <summary>
		''' Called to determine whether the new User ID specified is unique and allowed.
		''' </summary>
		''' <returns></returns>
		Public Overrides Function IsNetworkIDValid() As Boolean

			Dim msgKey As String
			Dim isValid As Boolean

			Dim retVal As System.Data.DataSet = Nothing
			Dim validNetwork As Boolean = True
			Dim existingUserId As String = String.Empty

			' If the User save operation is performed store the Networ user attached to the current user
			'[CALNENIX-631] if it is set Manager For Network flag on
			msgKey = NetworkUserIDNotUnique.GetKey(Me)
			isValid = True

			'[CALNENIX-630] also check for network user records before returning success
			If Me.NetworkAccountFlag AndAlso (Me.IsNewObjectFlag OrElse Me.IsPropertyValueChanged("NetworkId")) Then
				retVal = GetNetworkUserById(NetworkId)
				If Not retVal Is Nothing AndAlso retVal.Tables.Count = 1 AndAlso Convert.ToDouble(retVal.Tables(0).Rows.Count) = 1 Then
					'[CALNENIX-631] if it is set Manager For Network flag on
					validNetwork = False
					existingUserId = CStr(retVal.Tables(0).Rows(0)("USER_ID"))
				End If
			ElseIf Me.ObjectState = BusinessObjectState.Update AndAlso _
					StringsEqual(Me.GetOriginalPropertyValue("NetworkAccountFlag").ToString(), "Y") AndAlso _
					String.IsNullOrEmpty(Me.NetworkId) Then
				'CALNENIX-2027 should set the netowrk_id same as userId if NOT ManageForNetwork Flag. 
				'Because we enable that field once user removes the ManageForNetwork Flag.
				'set flag for removing network user
				_boolRemovingNetworkUser = True
				Me.ReadOnly("NetworkId") = False
				Me.NetworkId = Me.UserId
				Me.ReadOnly("NetworkId") = True
				_boolRemovingNetworkUser = False
			End If

			'-- Validate that User is not trying to change its UserId to the one that is already assigned to other User
			NetworkUserIDNotUnique.Assert(Not validNetwork, Me, existingUserId)

			If ValidationIssues.Contains(msgKey) Then
				If ValidationIssues(msgKey).Responded Then
					If ValidationIssues(msgKey).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Yes Then
						If RemoveNetworkUser(retVal.Tables(0).Rows(0)("NETWORK_ID").ToString(), retVal.Tables(0).Rows(0)("USER_ID").ToString()) Then
							isValid = True
						Else
							isValid = False
						End If
					Else

						isValid = False
					End If
					'-- Force new validation to run
					NetworkUserIDNotUnique.Assert(False, Me, existingUserId)
				Else
					'-- User id already exists, don't allow it
					NetworkUserIDNotUnique.Assert(False, Me, existingUserId)
					isValid = False
				End If
			End If

			Return isValid

		End Function

#End Region

#Region " Public Properties "

		''' <summary>
		''' This property makes sense only when the Network Id is selected from the combo box control.
		''' Possibly user will change the Network Account. In that case, BIS has to change the User account as per 
		''' the networkid.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property UserName() As String
			Get
				Return MyBase.UserName
			End Get
			Set(ByVal Value As String)
				MyBase.UserName = Value
				If NetworkAccountFlag AndAlso Me.ObjectState = BusinessObjectState.Add AndAlso String.IsNullOrEmpty(UserId) AndAlso Not String.IsNullOrEmpty(Value) Then
					UserId = GetNetworkUserId(Value)
				End If
			End Set
		End Property

		Public Overrides Property NetworkId() As String
			Get
				Return MyBase.NetworkId
			End Get
			Set(ByVal Value As String)
				If NetworkAccountFlag OrElse _boolRemovingNetworkUser Then
					MyBase.NetworkId = Value
					If (String.IsNullOrEmpty(UserId) AndAlso Not String.IsNullOrEmpty(UserName)) Then
						UserId = GetNetworkUserId(UserName)
					End If
				End If
			End Set
		End Property

		''' <summary>
		''' NetworkAccountFlag
		''' Property changed handler that changes the IsToChangePwd property depending of network account flag
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property NetworkAccountFlag() As Boolean
			Get
				Return MyBase.NetworkAccountFlag
			End Get
			Set(ByVal Value As Boolean)
				MyBase.NetworkAccountFlag = Value
				IsPasswordChangeRequired = Not (Value)
				Me.ReadOnly("IsPasswordChangeRequired") = Value
				Me.ReadOnly("NetworkId") = Not (Value)
			End Set
		End Property

		''' <summary>
		''' CurrentPassword
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property CurrentPassword() As String
			Get
				Return _CurrentPassword
			End Get
			Set(ByVal value As String)
				_CurrentPassword = value
			End Set
		End Property

		''' <summary>
		''' NewPasswordConfirmed
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property NewPasswordConfirmed() As String
			Get
				Return _NewPasswordConfirmed
			End Get
			Set(ByVal value As String)
				_NewPasswordConfirmed = value
			End Set
		End Property

		''' <summary>
		''' NewPassword
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property NewPassword() As String
			Get
				Return _NewPassword
			End Get
			Set(ByVal value As String)
				_NewPassword = value
			End Set
		End Property

		''' <summary>
		''' CanPublishScreens
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property CanPublishScreens() As Boolean
			Get
				If Not _IsGlobalPermissionsPopulated Then
					PopulateGlobalPermissions()
				End If
				Return _CanPublishScreens
			End Get
		End Property


		''' <summary>
		''' CanUseApplicationDesigner
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property CanUseApplicationDesigner() As Boolean
			Get
				If Not _IsGlobalPermissionsPopulated Then
					PopulateGlobalPermissions()
				End If
				Return _CanUseApplicationDesigner
			End Get
		End Property

		''' <summary>
		''' CanUseDatabaseDesigner
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property CanUseDatabaseDesigner() As Boolean
			Get
				If Not _IsGlobalPermissionsPopulated Then
					PopulateGlobalPermissions()
				End If
				Return _CanUseDatabaseDesigner
			End Get
		End Property

		''' <summary>
		''' CanUseDebugTools
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property CanUseDebugTools() As Boolean
			Get
				If Not _IsGlobalPermissionsPopulated Then
					PopulateGlobalPermissions()
				End If
				Return _CanUseDebugTools
			End Get
		End Property

		''' <summary>
		''' ManagerForUsersList
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property ManagerForUsersList() As ArrayList
			Get
				_ManagedUsersList = PopulateManagedUsers()
				Return _ManagedUsersList
			End Get
		End Property

		''' <summary>
		''' MemberAccesspoints
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property MemberAccesspoints() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints
			Get
				If _MemberAccesspoints Is Nothing Then
					_MemberAccesspoints = GetMemberAccesspoints()
				End If
				Return _MemberAccesspoints
			End Get
		End Property

		''' <summary>
		''' MemberApplicationPermissions
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property MemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
			Get
				If _MemberApplicationPermissions Is Nothing Then
					_MemberApplicationPermissions = GetMemberApplicationPermissions()
				End If
				Return _MemberApplicationPermissions
			End Get
		End Property

		''' <summary>
		''' UserId validation when it is is Network Account user.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property UserId() As String
			Get
				Return MyBase.UserId
			End Get
			Set(ByVal Value As String)
				If NetworkAccountFlag AndAlso Me.ObjectState = BusinessObjectState.Add Then
					MyBase.UserId = Regex.Replace(Value, "[^\w\.]", "_") ' replace invalid characters with "_"
				ElseIf Not (NetworkAccountFlag) AndAlso Regex.IsMatch(Value, "^[a-zA-Z0-9._]+$") AndAlso Me.ObjectState = BusinessObjectState.Add Then
					MyBase.UserId = Value

					If Not (NetworkAccountFlag) Then
						Me.ReadOnly("NetworkId") = False
						MyBase.NetworkId = Value.ToUpper
						Me.ReadOnly("NetworkId") = True
					End If
				Else
					NotifyPropertyChanged("UserId")
				End If
			End Set
		End Property

		''' <summary>
		''' Overriding LabelName.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property LabelName() As String
			Get
				' Check customer id and load label name.
				If MyBase.LabelName Is Nothing OrElse MyBase.LabelName.Length = 0 Then
					If Me.MasterCustomerId.Length > 0 Then
						Dim customers As CALNENIX.API.CustomerInfo.ICustomers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)
						customers.Fill(Me.MasterCustomerId, Me.SubCustomerId)
						If customers.Count = 1 Then
							MyBase.LabelName = customers(0).LabelName
						End If
					End If
				End If
				Return MyBase.LabelName
			End Get
			Set(ByVal Value As String)
				MyBase.LabelName = Value
			End Set
		End Property

		''' <summary>
		''' MasterCustomerId
		''' Norrero-2497 SetUsersDetail if master_customer_id has been changed
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property MasterCustomerId() As String
			Get
				Return MyBase.MasterCustomerId
			End Get
			Set(ByVal Value As String)
				MyBase.MasterCustomerId = Value
				' Norrero-2497
				If Value = "" Then LabelName = ""
				PopulateUserDetails()
			End Set
		End Property

		''' <summary>
		''' SubCustomerId
		''' Norrero-2497 SetUsersDetail if sub_customer_id has been changed
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property SubCustomerId() As Integer
			Get
				Return MyBase.SubCustomerId
			End Get
			Set(ByVal Value As Integer)
				MyBase.SubCustomerId = Value
				' Norrero-2497
				PopulateUserDetails()
			End Set
		End Property

		''' <summary>
		''' IsAdministrator
		''' Gets the value indicating whether Business User is Administrator or a regular User
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property IsAdministrator() As Boolean
			Get
				Dim retValue As Boolean = False

				If SuperUserFlag OrElse CanUseApplicationDesigner OrElse CanUseDatabaseDesigner OrElse CanPublishScreens _
						OrElse CanUseDebugTools OrElse HasPermissionToAnyAdminAccessPoints() OrElse HasPermissionToAnyAdminScreen() Then
					retValue = True
				End If

				_IsAdminUserChecked = True
				Return retValue
			End Get
		End Property

		''' <summary>
		''' Norrero-1464: Added the code to change the type of last lock date and change the IsUserLocked property value
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property IsUserLocked() As Boolean
			Get
				Return MyBase.IsUserLocked
			End Get
			Set(ByVal Value As Boolean)
				If Value AndAlso MyBase.IsUserLocked <> Value Then
					LockedoutTime = [Global].App.ServerDateTime
				End If

				MyBase.IsUserLocked = Value

			End Set
		End Property

		''' <summary>
		''' Norrero-1622: changed the PrimarySearchGroup property to include the name on load
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides Property PrimarySearchGroup() As String
			Get
				Return MyBase.PrimarySearchGroup
			End Get
			Set(ByVal value As String)
				' Norrero-1622
				If String.IsNullOrEmpty(value) OrElse value <> MyBase.PrimarySearchGroup Then
					_PrimarySearchGroupName = String.Empty
				End If

				MyBase.PrimarySearchGroup = value
			End Set
		End Property

		''' <summary>
		''' Norrero-1622: Get the PrimarySearchGroup name if there is a value in PrimarySearchGroup and if the value is corresponding to the PrimarySearchGroupName get the value.
		''' </summary>
		''' <value></value>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property PrimarySearchGroupName() As String
			Get
				If Me.PrimarySearchGroup.Length > 0 Then
					If String.IsNullOrEmpty(_PrimarySearchGroupName) OrElse _PrimarySearchGroupName.Substring(0, _PrimarySearchGroupName.IndexOf(" - ", 0)) <> PrimarySearchGroup Then
						SetPrimarySearchGroupName()
					End If
				End If
				Return _PrimarySearchGroupName
			End Get
		End Property
		Public ReadOnly Property EncryptedPassword() As String
			Get
				Return GetPwd()
			End Get
		End Property
#End Region

		'--Norrero-12608 Allow supervisor to reset password for managed users
		Private Function PopulateManagedUsers() As ArrayList
			Dim Users As New ArrayList

			Dim ds As DataSet
			Dim resultSet As IResultSet
			Dim request As DataAccess.SimpleRequest
			Dim sb As New System.Text.StringBuilder

			resultSet = Nothing

			With sb
				.Append("SELECT USER_ID FROM PSM_USER WHERE MANAGED_BY_USER_ID = ")   ' Get total managed user by the current users.
				.Append(QuoteString(UserId))
				.Append(" AND ACTIVE_FLAG = 'Y'")
			End With

			request = New DataAccess.SimpleRequest("MangedUsersInfo", sb.ToString, Nothing)
			resultSet = App.GetData(request)
			ds = resultSet.Unpack()


			If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then  ' if count of managed user is > 0 populate arraylist

				For Each dr As DataRow In ds.Tables(0).Rows
					Users.Add(dr("USER_ID"))
				Next

			End If

			Return Users

		End Function

		Private Function GetNetworkUserId(ByVal Name As String) As String
			' Get UserId from pcc Network UserName.
			' Pcc Network userName is of form <firstname> <lastname> or <firstname>, <lastname>
			' Method to extract userid from pcc username .

			Dim fName As String = String.Empty
			Dim lName As String = String.Empty

			If Name.Contains(",") Then
				Dim namestr() As String = Name.Split(","c)
				If namestr.Length = 2 Then
					lName = namestr(0).Trim
					fName = namestr(1).Trim
				End If
			ElseIf Name.Contains(" ") Then
				Dim namestr() As String = Name.Split(" "c)
				If namestr.Length > 1 Then
					fName = namestr(0).Trim
					lName = namestr(namestr.Length - 1).Trim
				End If
			End If

			If Not String.IsNullOrEmpty(fName) AndAlso Not String.IsNullOrEmpty(lName) Then
				If lName.Trim.Length > 19 Then
					lName = lName.Trim.Substring(0, 19)
				End If
				Return (fName.Substring(0, 1) + lName).ToUpper
			Else
				Return Name.ToUpper
			End If


		End Function

		Private Function GetPwd() As String
			Dim selectRequest As ISelectRequest
			Dim queryResult As IQueryResult = Nothing
			Dim passwordValue As String = String.Empty

			' Create select command
			selectRequest = New CALNENIX.SqlObjects.SelectRequest("PeeRequest")

			With selectRequest
				.Tables.Add("PSM_USER_PASSWORD")
				.Tables("PSM_USER_PASSWORD").ResultColumns.Add("ENCRYPTED_PASSWORD")
				.Parameters.Add(New CALNENIX.SqlObjects.ParameterItem("PSM_USER_PASSWORD", "USER_ID", "pUSER_ID", UserId))
			End With
			' Execute select
			queryResult = App.Execute(selectRequest)
			If queryResult IsNot Nothing AndAlso queryResult.Success _
					   AndAlso queryResult.DataSet IsNot Nothing AndAlso queryResult.DataSet.Tables.Count = 1 _
					   AndAlso queryResult.DataSet.Tables(0).Rows.Count = 1 Then
				passwordValue = queryResult.DataSet.Tables(0).Rows(0)("ENCRYPTED_PASSWORD").ToString
				If String.IsNullOrEmpty(passwordValue) Then passwordValue = "NULL"
			End If
			Return passwordValue
		End Function

		''' <summary>
		''' GetHexString
		''' </summary>
		''' <param name="bytes"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetHexString(ByVal bytes() As Byte) As String
			Dim sb As New System.Text.StringBuilder
			For i As Integer = 0 To 19
				sb.Append(bytes(i).ToString("X2", System.Globalization.CultureInfo.CurrentCulture))
			Next
			Return sb.ToString()
		End Function


		''' <summary>
		''' ValidatePassword
		''' </summary>
		''' <remarks></remarks>
		Private Sub ValidatePassword()
			ValidationIssues.TriggerValidationIssueEvent = False

			ValidationIssues.Assert(CurrentPassword = "" OrElse NewPassword = "" OrElse NewPasswordConfirmed = "", New PasswordMustNotBeBlankIssue(Me))
			If ValidationIssues.Count > 0 Then
				ValidationIssues.TriggerValidationIssueEvent = True
				Return
			End If

			ValidationIssues.Assert(Not (NewPassword = NewPasswordConfirmed), New PasswordDoesNotMatchIssue(Me))
			If ValidationIssues.Count > 0 Then
				ValidationIssues.TriggerValidationIssueEvent = True
				Return
			End If

			' JIRA-5526 Checks if the new password is Security-Standard compliant
			Dim passwordValidationMask As String = App.ApplicationRuntimeParameters.PasswordValidationMask
			If Not String.IsNullOrEmpty(passwordValidationMask) Then
				ValidationIssues.Assert(Not (Regex.IsMatch(NewPassword, passwordValidationMask)), _
					New PasswordSecurityStandardIssue(Me))
			End If
			If ValidationIssues.Count > 0 Then
				ValidationIssues.TriggerValidationIssueEvent = True
				Return
			End If

			ValidationIssues.Assert(CurrentPassword = NewPassword, New PasswordMustBeDifferentIssue(Me))

			' Reset the trigger
			ValidationIssues.TriggerValidationIssueEvent = True
		End Sub

		''' <summary>
		''' ResetPasswordCore
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function ResetPasswordCore(ByVal NewPassword As String) As Boolean

			Dim request1 As IDeleteRequest = New DeleteRequest("PSM_USER_PASSWORD")
			request1.Parameters.Add("PSM_USER_PASSWORD", "USER_ID", "pUSER_ID", UserId)
			Dim result1 As IQueryResult = App.Execute(request1)

			' If The psm_user_password delete successfully, then create default password for the user
			CreateDefaultPasswordCore(NewPassword)

			' Removed result1.rowsaffected>=0 as it is to be performed on password changed.
			Return True

		End Function

		''' <summary>
		''' CreateDefaultPasswordCore
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function CreateDefaultPasswordCore(ByVal NewPassword As String) As Boolean
			Dim success As Boolean
			Dim lc As String = UserId.ToLower()
			Try
				Dim initiateRequest As New InitiatePasswordChangeRequest()
				Dim initiateResponse As InitiatePasswordChangeResponse = CType(App.CurrentDeliveryStrategy.ProcessSync(initiateRequest), InitiatePasswordChangeResponse)
				Dim newPasswordHash() As Byte = PasswordHashsumCalculationHelper.CalculatePasswordDatabaseHashsum(Nothing, lc, NewPassword)
				Dim rsaDetails As New System.Security.Cryptography.RSACryptoServiceProvider()
				rsaDetails.ImportParameters(initiateResponse.RSAParameters)

				Dim newPasswordHashEncrypted() As Byte
				' Encrypt new pass
				newPasswordHashEncrypted = rsaDetails.Encrypt(newPasswordHash, False)

				Dim createPassRequest As New CreateNewPasswordRequest()
				createPassRequest.KeyID = initiateResponse.KeyID
				createPassRequest.Login = lc
				createPassRequest.LoginUser = [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId
				createPassRequest.NewPasswordHashsumEncrypted = newPasswordHashEncrypted

				Dim createPassResponse As CreateNewPasswordResponse = CType(App.CurrentDeliveryStrategy.ProcessSync(createPassRequest), CreateNewPasswordResponse)

				If Not (IsAdministrator) Then
					' Only ordinary user's password will get saved in btlp database
					UpdateEncryptedPassword(NewPassword)
				Else
					UpdateEncryptedPassword(String.Empty)
				End If
				success = True
			Catch ex As Exception
				Throw New CalnenixException(ex.Message, ex.InnerException, CALNENIXExceptionSeverityLevel.Critical)
			End Try

			Return success

		End Function

		''' <summary>
		''' ChangePasswordCore
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function ChangePasswordCore() As Boolean
			' Process password change
			Dim lc As String = UserId.ToLower()
			Try
				Dim initiateRequest As New InitiatePasswordChangeRequest()
				Dim initiateResponse As InitiatePasswordChangeResponse = CType(App.CurrentDeliveryStrategy.ProcessSync(initiateRequest), InitiatePasswordChangeResponse)
				Dim oldPasswordHash() As Byte = PasswordHashsumCalculationHelper.CalculatePasswordDatabaseHashsum(Nothing, lc, CurrentPassword)
				Dim previousPasswordHash() As Byte = PasswordHashsumCalculationHelper.CalculateNetworkHashsum(oldPasswordHash, initiateResponse.SaltForPreviousPassword)
				Dim newPasswordHash() As Byte = PasswordHashsumCalculationHelper.CalculatePasswordDatabaseHashsum(Nothing, lc, NewPassword)


				Dim rsaDetails As New System.Security.Cryptography.RSACryptoServiceProvider()
				rsaDetails.ImportParameters(initiateResponse.RSAParameters)

				Dim newPasswordHashEncrypted() As Byte

				'SME-1059
				' Encrypt new pass
				newPasswordHashEncrypted = rsaDetails.Encrypt(newPasswordHash, False)

				Dim changePassRequest As New ChangePasswordRequest()
				changePassRequest.KeyID = initiateResponse.KeyID
				changePassRequest.Login = lc
				changePassRequest.LoginUser = [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).UserId
				changePassRequest.NewPasswordHashsumEncrypted = newPasswordHashEncrypted

				changePassRequest.PreviousPassword = previousPasswordHash

				'SME-1059
				changePassRequest.PasswordRepeatLimit = App.ApplicationRuntimeParameters.PasswordRepeatLimit

				Dim changePassResponse As ChangePasswordResponse = CType(App.CurrentDeliveryStrategy.ProcessSync(changePassRequest), ChangePasswordResponse)

				If Not (IsAdministrator) Then
					' Only ordinary user's password will get saved in btlp database
					UpdateEncryptedPassword(NewPassword)
				Else
					UpdateEncryptedPassword(String.Empty)
				End If
				Return True
			Catch ex As Exception
				ValidationIssues.TriggerValidationIssueEvent = False
				ValidationIssues.Add(New IssueBase(Nothing, "", IssueSeverityEnum.Error, Nothing, False, _
					String.Format("Unable to complete change password request. Please verify your original password and connection settings. {0}Error: {1}", Environment.NewLine, ex.Message)))
				ValidationIssues.TriggerValidationIssueEvent = True
			End Try

		End Function

		''' <summary>
		''' Retrive information about the user with the same customer id.
		''' If there exists a user with the same customer id then Norrero-2497 rebuild the user information with the customer id information
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsCustomerIDUnique() As Boolean
			Dim rc As System.Data.DataSet = Nothing

			' The result is true by default.
			Dim result As Boolean = True

			' Create new request.
			Dim getNewCustomerCode As New CALNENIX.DataAccess.SelectRequest()

			Try
				With getNewCustomerCode
					.AddTable("PSM_USER", "")
					.AddColumn("USER_ID")
					.AddCondition("MASTER_CUSTOMER_ID=" & QuoteString(MasterCustomerId))
					.AddCondition("SUB_CUSTOMER_ID=" & QuoteString(CStr(SubCustomerId)))
					.AddCondition("USER_ID <> " & QuoteString(UserId))
				End With

				' Execute generate request.
				rc = ReturnDataTableQuery(getNewCustomerCode)

				If Not (rc Is Nothing) Then
					If rc.Tables.Count = 1 Then
						If Convert.ToDouble(rc.Tables(0).Rows.Count) = 1 Then
							result = False
						End If
					End If
				End If
			Finally
				If Not (rc Is Nothing) Then
					With rc
						.Clear()
						.Dispose()
					End With
				End If

				rc = Nothing
				getNewCustomerCode = Nothing
			End Try

			Return result
		End Function

		''' <summary>
		''' Retrive information about the user with the same NetworkId.
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetNetworkUserById(ByVal strNetworkId As String) As System.Data.DataSet
			Dim rc As System.Data.DataSet = Nothing

			' Create new request.
			Dim requestNetwork As New CALNENIX.DataAccess.SelectRequest()
			Try

				With requestNetwork
					.AddTable("PSM_USER", "")
					.AddColumn("NETWORK_ID")
					.AddColumn("USER_ID")
					.AddCondition("NETWORK_ID = " & QuoteString(strNetworkId))
				End With

				' Execute generate request.
				rc = ReturnDataTableQuery(requestNetwork)

			Finally
				requestNetwork = Nothing
			End Try

			Return rc
		End Function

		Private Function RemoveNetworkUser(ByVal strNetworkId As String, ByVal strUserId As String) As Boolean
			Dim updateRequest As IUpdateRequest

			' Create update command
			updateRequest = New UpdateRequest("PSM_USER")
			updateRequest.UpdateParameters.Add("PSM_USER", "NETWORK_ID", "P_NETWORK_ID", strUserId)
			updateRequest.UpdateParameters.Add("PSM_USER", "USER_NAME", "P_USER_NAME", String.Empty)
			updateRequest.UpdateParameters.Add("PSM_USER", "EMAIL_ADDRESS", "P_EMAIL_ADDRESS", String.Empty)
			updateRequest.UpdateParameters.Add("PSM_USER", "FAX_EMAIL_ADDRESS", "P_FAX_EMAIL_ADDRESS", String.Empty)
			updateRequest.UpdateParameters.Add("PSM_USER", "FAX_NAME", "P_FAX_NAME", String.Empty)
			updateRequest.UpdateParameters.Add("PSM_USER", "ACTIVE_FLAG", "P_ACTIVE_FLAG", "N")
			updateRequest.UpdateParameters.Add("PSM_USER", "NETWORK_ACCOUNT_FLAG", "P_NETWORK_ACCOUNT_FLAG", "N")

			updateRequest.Parameters.Add("PSM_USER", "NETWORK_ID", "pNETWORK_ID", strNetworkId)

			' Execute update
			Dim queryResult As IQueryResult = App.Execute(updateRequest)

			If queryResult.Success() = False OrElse queryResult.RowsAffected < 1 Then
				Return False
			End If
			Return True
		End Function

		''' <summary>
		''' Execute query which is directly calling DataAcess object to retriva the data from database.
		''' </summary>
		''' <param name="pSelectRequest">Request to getting data.</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SelectRequest) As System.Data.DataSet

			Dim retValue As System.Data.DataSet
			Dim reqSet As New DataAccess.RequestSet
			Dim resultSet As IResultSet = App.GetData(pSelectRequest)
			retValue = resultSet.Unpack()
			Return retValue
		End Function

		''' <summary>
		''' Execute query which is directly calling DataAcess object to retriva the data from database.
		''' </summary>
		''' <param name="pSelectRequest">Request to getting data.</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function ReturnDataTableQuery(ByVal pSelectRequest As DataAccess.SimpleRequest) As System.Data.DataSet

			Dim retValue As System.Data.DataSet = Nothing
			Dim reqSet As DataAccess.RequestSet = Nothing
			Dim resultSet As IResultSet = Nothing
			reqSet = New DataAccess.RequestSet

			resultSet = App.GetData(pSelectRequest)
			retValue = resultSet.Unpack()

			If reqSet IsNot Nothing Then
				reqSet.Clear()
				reqSet = Nothing
			End If

			Return retValue
		End Function


		Private Function GetBooleanValue(ByVal Value As Object) As Boolean

			If Value Is System.DBNull.Value Then
				Return False
			ElseIf Value.ToString().ToUpper() = "Y" Then
				Return True
			End If
			Return False
		End Function

		Private Function GetStringValue(ByVal Value As Object) As String

			If Value Is System.DBNull.Value Then
				Return String.Empty
			End If

			Return Value.ToString()
		End Function

		''' <summary>
		''' Use one SQL statement that returns the global permission flags of the user's active groups
		''' Logic from OnBeforeLogin resric_un_mast.bas
		''' </summary>
		''' <remarks></remarks>
		Private Sub PopulateGlobalPermissions()

			Dim sqlString As New System.Text.StringBuilder
			Dim dataRequest As SimpleRequest
			Dim permissionsData As New System.Data.DataSet()

			_CanPublishScreens = False
			_CanUseApplicationDesigner = False
			_CanUseDatabaseDesigner = False
			_CanUseDebugTools = False

			_CanUseDatabaseDesigner = False
			' Norrero-6259: return value for PUBLISH_SCREENS_FLAG, USE_APP_DESIGNER_FLAG, USE_DB_DESIGNER_FLAG, USE_DEBUG_TOOLS_FLAG
			With sqlString
				.Append("SELECT MAX(ISNULL(P.PUBLISH_SCREENS_FLAG,'N')) PUBLISH_SCREENS_FLAG, ")
				.Append(" MAX(ISNULL(P.USE_APP_DESIGNER_FLAG,'N')) USE_APP_DESIGNER_FLAG, ")
				.Append(" MAX(ISNULL(P.USE_DB_DESIGNER_FLAG,'N')) USE_DB_DESIGNER_FLAG, ")
				.Append(" MAX(ISNULL(P.USE_DEBUG_TOOLS_FLAG,'N')) USE_DEBUG_TOOLS_FLAG ")
				.Append(" FROM PSM_GROUP_MEMBER AS PS, PSM_GROUP AS P  ")
				.Append(" WHERE PS.GROUP_ID = P.GROUP_ID AND ")
				.Append(" PS.USER_ID = " & QuoteString(UserId) & " AND")
				.Append(" PS.ORG_ID = P.ORG_ID AND")
				.Append(" PS.ORG_UNIT_ID = P.ORG_UNIT_ID AND ")
				.Append(" P.ACTIVE_FLAG = 'Y'")
			End With

			dataRequest = New SimpleRequest("PSMGroup", sqlString.ToString, Nothing)
			permissionsData = ReturnDataTableQuery(dataRequest)

			If Not permissionsData Is Nothing AndAlso permissionsData.Tables.Count = 1 AndAlso permissionsData.Tables(0).Rows.Count = 1 Then
				_CanPublishScreens = GetBooleanValue(permissionsData.Tables(0).Rows(0)("PUBLISH_SCREENS_FLAG"))
				_CanUseApplicationDesigner = GetBooleanValue(permissionsData.Tables(0).Rows(0)("USE_APP_DESIGNER_FLAG"))
				_CanUseDatabaseDesigner = GetBooleanValue(permissionsData.Tables(0).Rows(0)("USE_DB_DESIGNER_FLAG"))
				_CanUseDebugTools = GetBooleanValue(permissionsData.Tables(0).Rows(0)("USE_DEBUG_TOOLS_FLAG"))
			End If

			_RefreshRecord = False
			_IsGlobalPermissionsPopulated = True

			dataRequest = Nothing
			sqlString = Nothing

		End Sub


		''' <summary>
		''' Populates the user details from the customer record when the customer id changes.
		''' </summary>
		''' <remarks></remarks>
		Private Sub PopulateUserDetails()

			If Me.MasterCustomerId.Length > 0 Then
				' Norrero-2497 Base the condition for populating the values from customer table based on user id and customer id
				If _userCustomerID <> String.Format("{0}-{1}", Me.MasterCustomerId, Me.SubCustomerId.ToString) Then

					Dim customers As CALNENIX.API.CustomerInfo.ICustomers = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)
					customers.Fill(Me.MasterCustomerId, Me.SubCustomerId)

					If customers.Count = 1 Then
						Me.LabelName = customers(0).LabelName
						_userCustomerID = String.Format("{0}-{1}", Me.MasterCustomerId, Me.SubCustomerId.ToString)
						'Norrero-1274
						If (Me.IsNewObjectFlag) Then
							With customers(0)
								If UserId.Length = 0 Then UserId = .LastName
								If UserName.Length = 0 Then UserName = .LabelName
								If EmailAddress.Length = 0 Then EmailAddress = .PrimaryEmailAddress
								If FaxEmailAddress.Length = 0 Then FaxEmailAddress = .PrimaryFax

								If PrimarySearchGroup.Length = 0 Then PrimarySearchGroup = .PrimarySearchGroup
							End With
						End If

					End If
				End If
			Else
				_userCustomerID = String.Empty
			End If

		End Sub

		''' <summary>
		''' Build the request for the MemberAccesspoints collection. Populate the collection using the API ArrayList.
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetMemberAccesspoints() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints

			Dim accesspoint As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoint
			Dim accesspoints As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints

			Dim query As ISelectRequest = Nothing
			Dim result As IQueryResult = Nothing
			Dim code As String = String.Empty
			Dim descr As String = String.Empty
			Dim activeFlag As Boolean = False

			accesspoints = CType(GetCollection(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityAccesspoints"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityAccesspoints)

			' Create select command
			query = New CALNENIX.SqlObjects.SelectRequest("MemberAccesspoints")

			With query
				.Tables.Add("PSM_GROUP_MEMBER")
				.Tables.Add("PSM_GROUP")
				.Tables.Add("PSM_ACCESSPOINT_PERMISSION")
				.Tables.Add("PSM_ACCESSPOINT")
				Dim tj As ITableJoin
				tj = New TableJoin("PSM_GRP", "PSM_GROUP_MEMBER", "PSM_GROUP")
				tj.ColumnJoins.Add("GROUP_ID", "GROUP_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_ID", "ORG_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_UNIT_ID", "ORG_UNIT_ID", QueryOperatorType.Equal)
				.TableJoins.Add(tj)
				tj = New TableJoin("PSM_GRP_ACC", "PSM_ACCESSPOINT_PERMISSION", "PSM_GROUP")
				tj.ColumnJoins.Add("GROUP_ID", "GROUP_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_ID", "ORG_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_UNIT_ID", "ORG_UNIT_ID", QueryOperatorType.Equal)
				.TableJoins.Add(tj)
				tj = New TableJoin("PSM_ACC", "PSM_ACCESSPOINT_PERMISSION", "PSM_ACCESSPOINT")
				tj.ColumnJoins.Add("ACCESSPOINT_CODE", "ACCESSPOINT_CODE", QueryOperatorType.Equal)
				.TableJoins.Add(tj)
				.Tables("PSM_ACCESSPOINT").ResultColumns.Add("ACCESSPOINT_CODE")
				.Tables("PSM_ACCESSPOINT").ResultColumns.Add("ACCESSPOINT_DESCR")
				.Tables("PSM_ACCESSPOINT").ResultColumns.Add("ACTIVE_FLAG")

				.Parameters.Add(New ParameterItem("PSM_GROUP_MEMBER", "USER_ID", "USER_ID", UserId, ParameterDirection.Input, QueryOperatorType.Equal))
				.Parameters.Add(New ParameterItem("PSM_GROUP", "ACTIVE_FLAG", "PG_ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))
				.Parameters.Add(New ParameterItem("PSM_ACCESSPOINT", "ACTIVE_FLAG", "PA_ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))

				.Distinct = True
			End With

			result = [Global].App.Execute(query)

			If result IsNot Nothing AndAlso result.Success AndAlso result.DataSet IsNot Nothing _
					AndAlso result.DataSet.Tables.Count = 1 AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then

				Dim row As DataRow
				For Each row In result.DataSet.Tables(0).Rows()
					code = GetStringValue(row("ACCESSPOINT_CODE"))
					descr = GetStringValue(row("ACCESSPOINT_DESCR"))
					activeFlag = GetBooleanValue(row("ACTIVE_FLAG"))
					If accesspoints.FindObject("AccesspointCode", code) Is Nothing Then
						accesspoint = accesspoints.AddNew()
						accesspoint.AccesspointCode = code
						accesspoint.AccesspointDescription = descr
						accesspoint.ActiveFlag = activeFlag
					End If
				Next
			End If

			Return accesspoints
		End Function

		''' <summary>
		''' Build the request for the MembernApplicationPermissions collection. Populate the collection using the API ArrayList.
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetMemberApplicationPermissions() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions

			Dim applicationPermission As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermission
			Dim applicationPermissions As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions
			Dim expectedPermission As System.Collections.Specialized.ListDictionary


			Dim query As ISelectRequest = Nothing
			Dim result As IQueryResult = Nothing
			Dim applicationcode As String = String.Empty
			Dim permissioncode As String = String.Empty

			applicationPermissions = CType(GetCollection(NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityApplicationPermissions"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplicationPermissions)

			' Create select command
			query = New CALNENIX.SqlObjects.SelectRequest("MemberApplicationPermissions")


			With query
				.Tables.Add("PSM_GROUP_MEMBER")
				.Tables.Add("PSM_GROUP")
				.Tables.Add("PSM_APPLICATION_PERMISSION")
				.Tables.Add("PSM_APPLICATION")
				Dim tj As ITableJoin
				tj = New TableJoin("PSM_GRP", "PSM_GROUP_MEMBER", "PSM_GROUP")
				tj.ColumnJoins.Add("GROUP_ID", "GROUP_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_ID", "ORG_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_UNIT_ID", "ORG_UNIT_ID", QueryOperatorType.Equal)
				.TableJoins.Add(tj)
				tj = New TableJoin("PSM_GRP_ACC", "PSM_APPLICATION_PERMISSION", "PSM_GROUP")
				tj.ColumnJoins.Add("GROUP_ID", "GROUP_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_ID", "ORG_ID", QueryOperatorType.Equal)
				tj.ColumnJoins.Add("ORG_UNIT_ID", "ORG_UNIT_ID", QueryOperatorType.Equal)
				.TableJoins.Add(tj)
				tj = New TableJoin("PSM_ACC", "PSM_APPLICATION_PERMISSION", "PSM_APPLICATION")
				tj.ColumnJoins.Add("APPLICATION", "APPLICATION", QueryOperatorType.Equal)
				.TableJoins.Add(tj)

				.Tables("PSM_APPLICATION_PERMISSION").ResultColumns.Add("APPLICATION")
				.Tables("PSM_APPLICATION_PERMISSION").ResultColumns.Add("PERMISSION_CODE")

				.Parameters.Add(New ParameterItem("PSM_GROUP_MEMBER", "USER_ID", "USER_ID", UserId, ParameterDirection.Input, QueryOperatorType.Equal))
				.Parameters.Add(New ParameterItem("PSM_GROUP", "ACTIVE_FLAG", "PG_ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))
				.Parameters.Add(New ParameterItem("PSM_APPLICATION", "ACTIVE_FLAG", "PA_ACTIVE_FLAG", "Y", ParameterDirection.Input, QueryOperatorType.Equal))

				.Distinct = True
			End With

			result = [Global].App.Execute(query)

			If result IsNot Nothing AndAlso result.Success AndAlso result.DataSet IsNot Nothing _
					AndAlso result.DataSet.Tables.Count = 1 AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then

				Dim row As DataRow
				For Each row In result.DataSet.Tables(0).Rows()
					applicationcode = GetStringValue(row("APPLICATION"))
					permissioncode = GetStringValue(row("PERMISSION_CODE"))

					expectedPermission = New Specialized.ListDictionary
					expectedPermission.Add("Application", applicationcode)
					expectedPermission.Add("PermissionCode", permissioncode)

					If applicationPermissions.FindObject(expectedPermission) Is Nothing Then
						applicationPermission = applicationPermissions.AddNew()
						applicationPermission.Application = applicationcode
						applicationPermission.PermissionCode = permissioncode
					End If
				Next
			End If

			Return applicationPermissions
		End Function

		''' <summary>
		''' Norrero-272: The editable state of references changed based on the SuperUserFlag
		''' </summary>
		''' <remarks></remarks>
		Private Sub SetEditability()
			If Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
				Me.Schema("SuperUserFlag").IsReadOnly.OnInsert = True
				Me.Schema("SuperUserFlag").IsReadOnly.OnUpdate = True
			End If
		End Sub

		''' <summary>
		''' UpdateEncryptedPassword
		''' </summary>
		''' <param name="Password"></param>
		''' <remarks></remarks>
		Private Sub UpdateEncryptedPassword(ByVal Password As String)
			Dim encryptedValue As String = Encryption.Encrypt(Password)
			Dim resultSet As IQueryResult
			Dim updateRequest As IUpdateRequest
			' Create update command
			updateRequest = New UpdateRequest("PSM_USER_PASSWORD")

			If String.IsNullOrEmpty(Password) Then
				updateRequest.UpdateParameters.Add("PSM_USER_PASSWORD", "ENCRYPTED_PASSWORD", "P_ENCRYPTED_PASSWORD", DBNull.Value)
			Else
				updateRequest.UpdateParameters.Add("PSM_USER_PASSWORD", "ENCRYPTED_PASSWORD", "P_ENCRYPTED_PASSWORD", encryptedValue)
			End If

			updateRequest.Parameters.Add("PSM_USER_PASSWORD", "USER_ID", "pUSER_ID", UserId)

			' Execute update
			resultSet = App.Execute(updateRequest)

		End Sub

		''' <summary>
		''' HasPermissionToAnyAdminScreen
		''' Norrero-1997 
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function HasPermissionToAnyAdminScreen() As Boolean

			If Not _IsAdminUserChecked Then
				_HasPermissionToAnyAdminScreen = GetHasPermissionToAnyAdminScreen()
			End If

			Return _HasPermissionToAnyAdminScreen

		End Function
		Private Function HasPermissionToAnyAdminAccessPoints() As Boolean

			If Not _IsAdminUserChecked Then
				_HasPermissionToAnyAdminAccessPoints = GetHasPermissionToAnyAdminAccessPoints()
			End If

			Return _HasPermissionToAnyAdminAccessPoints
		End Function
		''' <summary>
		''' GetHasPermissionToAnyAdminScreen
		''' Norrero-1997 
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetHasPermissionToAnyAdminScreen() As Boolean
			Dim queryRequest As IQueryRequest
			Dim queryResult As IQueryResult
			Dim storedProcedureRequest As IStoredProcedureRequest = Nothing
			Dim errorMessage As System.Text.StringBuilder
			Dim userHasPermission As String = String.Empty

			' Create the storedprocedure request object.
			storedProcedureRequest = New StoredProcedureRequest("usp_HasPermissionToAnyAdminScreen")

			' Add the user id in the stored procecure.
			With storedProcedureRequest.InvocationParameters
				.Add(New StoredProcedureParameterItem("ip_user_id", UserId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("ip_org_id", Me.BusinessContext.OrgId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("ip_org_unit_id", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("op_has_permission", "", ParameterDirection.Output))
			End With

			If storedProcedureRequest Is Nothing = False Then
				queryRequest = New QueryRequest(storedProcedureRequest, Nothing)

				queryResult = App.Execute(queryRequest)

				If queryResult.Success = False Then
					errorMessage = New System.Text.StringBuilder

					For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
						errorMessage.Append(queryResult.ValidationMessages(index))
						errorMessage.Append(Environment.NewLine)
					Next

					ValidationIssues.Add(New ApplicationInfo.StoredProcedureExecutionError(storedProcedureRequest.StoredProcedureName, errorMessage.ToString))
				Else
					If Not queryResult.DataSet Is Nothing AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count > 0 Then
						userHasPermission = CStr(queryResult.DataSet.Tables(0).Rows(0)("ParameterValue"))
					End If
				End If
			End If

			Return StringsEqual(userHasPermission, "Y")
		End Function

		''' <summary>
		''' GetHasPermissionToAnyAdminAccessPoints
		''' Norrero-13522 
		''' </summary>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetHasPermissionToAnyAdminAccessPoints() As Boolean
			Dim queryRequest As IQueryRequest
			Dim queryResult As IQueryResult
			Dim storedProcedureRequest As IStoredProcedureRequest = Nothing
			Dim errorMessage As System.Text.StringBuilder
			Dim userHasPermission As String = String.Empty

			' Create the storedprocedure request object.
			storedProcedureRequest = New StoredProcedureRequest("usp_HasPermissionToAnyAdminAccessPoints")

			' Add the user id in the stored procecure.
			With storedProcedureRequest.InvocationParameters
				.Add(New StoredProcedureParameterItem("ip_user_id", UserId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("ip_org_id", Me.BusinessContext.OrgId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("ip_org_unit_id", Me.BusinessContext.OrgUnitId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("op_has_permission", "", ParameterDirection.Output))
			End With

			If storedProcedureRequest Is Nothing = False Then
				queryRequest = New QueryRequest(storedProcedureRequest, Nothing)

				queryResult = App.Execute(queryRequest)

				If queryResult.Success = False Then
					errorMessage = New System.Text.StringBuilder

					For index As Integer = 0 To queryResult.ValidationMessages.Count - 1
						errorMessage.Append(queryResult.ValidationMessages(index))
						errorMessage.Append(Environment.NewLine)
					Next

					ValidationIssues.Add(New ApplicationInfo.StoredProcedureExecutionError(storedProcedureRequest.StoredProcedureName, errorMessage.ToString))
				Else
					If Not queryResult.DataSet Is Nothing AndAlso queryResult.DataSet.Tables.Count > 0 AndAlso queryResult.DataSet.Tables(0).Rows.Count > 0 Then
						userHasPermission = CStr(queryResult.DataSet.Tables(0).Rows(0)("ParameterValue"))
					End If
				End If
			End If

			Return StringsEqual(userHasPermission, "Y")
		End Function

		''' <summary>
		''' SetReadOnly
		''' Norrero-1640 Disable the RO properties of columns insert_* fro psm_results for the non-superuser groups
		''' </summary>
		''' <param name="ReadOnlyFlag"></param>
		''' <remarks></remarks>
		Private Sub SetReadOnly(ByVal ReadOnlyFlag As Boolean)
			Me.ReadOnly("IsUserLocked") = ReadOnlyFlag
			Me.ReadOnly("LockedoutTime") = ReadOnlyFlag
		End Sub

		''' <summary>
		''' Norrero-1274 - Generate random password.
		''' GeneratePassword method in RandomPasswordGenerator
		''' Must contain both letters and numbers.
		''' Password length between 8 and 12.
		''' </summary>
		''' <returns></returns>
		''' <remarks>Returns a default password - usuing the Random Password Generator until SECU brings implementation that can be used if new password not specified. (See GenerateRandomPassword)</remarks>
		Public Shared Function GetRandomPassword() As String
			Return RandomPasswordGenerator.GeneratePassword()
		End Function

		''' <summary>
		''' Norrero-2498: Generates a random password based on password template.
		''' GeneratePassword method in RandomPasswordGenerator
		''' Determine the attributes with minimumOccurances and add char(symbol) depend on its number that need per attribute until reach minimumOccurances
		''' Constraint should be added to template that rule to be matched like :(.) (*) (?) (+) etc 
		''' </summary>
		''' <returns></returns>
		''' <remarks>Returns a default password - usuing the Random Password Generator until SECU brings implementation that can be used if new password not specified. (See GenerateRandomPassword)</remarks>
		Public Shared Function GetRandomPassword(ByVal PasswordTemplate As String) As String
			Return RandomPasswordGenerator.GeneratePassword(PasswordTemplate)
		End Function

		''' <summary>
		''' Norrero-1622 : Look up names for every GroupSearch IDs (PRIMARY_SEARCH_GROUP is "Group ID"). LABEL_NAME = name.
		''' </summary>
		''' <remarks></remarks>
		Private Sub SetPrimarySearchGroupName()
			' Reselect, if PrimarySearchGroup has changed.
			Dim ds As New System.Data.DataSet

			Dim req As New DataAccess.SimpleRequest("SearchGroup", "SELECT LABEL_NAME FROM CUSTOMER (nolock) " & _
																										" WHERE RECORD_TYPE = 'S' AND CUSTOMER_CLASS_CODE = 'CHAPTER' AND PRIMARY_SEARCH_GROUP = " & QuoteString(Me.PrimarySearchGroup), Nothing)
			ds = ReturnDataTableQuery(req)

			If Not ds Is Nothing AndAlso ds.Tables.Count = 1 AndAlso ds.Tables(0).Rows.Count > 0 Then
				_PrimarySearchGroupName = String.Format("{0} - {1}", Me.PrimarySearchGroup, ds.Tables(0).Rows(0)(0).ToString)
			End If

		End Sub

		''' <summary>
		''' Norrero-2425 : Change the application functionality to save the organizations assigned to users in PPC
		''' </summary>
		''' <remarks></remarks>
		''' 
		Public Overrides Function SaveAssignedOrganizations(ByVal AssignedOrgs As DataTable, ByVal UserId As String, ByVal DefaultOrg As String, ByVal DefaultOrgUnit As String) As Boolean
			Dim queryRequest As IQueryRequest
			Dim queryResult As IQueryResult = Nothing
			Dim storedProcedureRequest As IStoredProcedureRequest = Nothing
			Dim unProcOrgUnitsXml As String = String.Empty

			queryRequest = Nothing

			'getting the xml from dtOrgUnits
			unProcOrgUnitsXml = BuildOrgUnitsXMLString(AssignedOrgs)
			storedProcedureRequest = New StoredProcedureRequest("usp_SaveAssignedOrganizations")

			' Add the filtered key and operator and user id into the stored procecure.
			With storedProcedureRequest
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_xml", unProcOrgUnitsXml, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_userId", UserId.ToUpper, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_addOpr", [Global].App.Context.UserId.ToUpper, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_default_org_id", DefaultOrg, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_default_org_unit_id", DefaultOrgUnit, ParameterDirection.Input))
			End With

			' Create the query request object.
			queryRequest = New QueryRequest(storedProcedureRequest, Nothing)

			' Execure the search query and get the data.
			queryResult = App.Execute(queryRequest)

			If queryResult.Success = False Then
				Return False

			Else
				Return True

			End If

		End Function

		Public Overrides Function SaveAssignedSecurityGroups(ByVal AssignedGroups As DataTable, ByVal UserId As String) As Boolean

			Dim queryRequest As IQueryRequest
			Dim queryResult As IQueryResult = Nothing
			Dim storedProcedureRequest As IStoredProcedureRequest = Nothing
			Dim unProcGroupsXml As String = String.Empty

			queryRequest = Nothing

			'getting the xml from dtSecGroups
			unProcGroupsXml = BuildSecGroupsXMLString(AssignedGroups)
			storedProcedureRequest = New StoredProcedureRequest("usp_SaveAssignedSecurityGroups")
			'Norrero-13408
			' Add the filtered key and operator and user id into the stored procecure.
			With storedProcedureRequest
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_xml", unProcGroupsXml, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_userId", UserId.ToUpper, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_addOpr", [Global].App.Context.UserId.ToUpper, ParameterDirection.Input))
			End With

			' Create the query request object.
			queryRequest = New QueryRequest(storedProcedureRequest, Nothing)

			' Execure the search query and get the data.
			queryResult = App.Execute(queryRequest)

			If queryResult.Success = False Then
				Return False

			Else
				Return True

			End If
		End Function

		Public Overrides Function SaveAssignedPersonas(ByVal AssignedPersonas As DataTable, ByVal UserId As String) As Boolean
			Dim queryRequest As IQueryRequest
			Dim queryResult As IQueryResult = Nothing
			Dim storedProcedureRequest As IStoredProcedureRequest = Nothing
			Dim unProcGroupsXml As String = String.Empty

			queryRequest = Nothing

			'getting the xml from the personas table
			unProcGroupsXml = BuildSecPersonasXMLString(AssignedPersonas)
			storedProcedureRequest = New StoredProcedureRequest("usp_SaveAssignedPersonas")
			' Add the filtered key and operator and user id into the stored procecure.
			With storedProcedureRequest
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_xml", unProcGroupsXml, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_userId", UserId.ToUpper, ParameterDirection.Input))
				.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_addOpr", [Global].App.Context.UserId.ToUpper, ParameterDirection.Input))
			End With

			' Create the query request object.
			queryRequest = New QueryRequest(storedProcedureRequest, Nothing)

			' Execure the search query and get the data.
			queryResult = App.Execute(queryRequest)

			If queryResult.Success = False Then
				Return False

			Else
				Return True

			End If
		End Function

		Private Function BuildOrgUnitsXMLString(ByVal dtOrgUnits As DataTable) As String
			Dim sb As New System.Text.StringBuilder()
			For Each dr As DataRow In dtOrgUnits.Rows
				With sb
					.AppendFormat("<{0} ", "ORGDATA")
					.AppendFormat("ORG_ID={1}{0}{1}", Replace(dr("ORG_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("ORG_UNIT_ID={1}{0}{1}", Replace(dr("ORG_UNIT_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("ROW_STATUS={1}{0}{1}", dr("ROW_STATUS").ToString, Chr(34))
					.Append(" />")
				End With
			Next
			Return sb.ToString
		End Function

		Private Function BuildSecGroupsXMLString(ByVal dtSecGroups As DataTable) As String
			Dim sb As New System.Text.StringBuilder()
			For Each dr As DataRow In dtSecGroups.Rows
				With sb
					.AppendFormat("<{0} ", "SECGROUP")
					.AppendFormat("ORG_ID={1}{0}{1}", Replace(dr("ORG_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("ORG_UNIT_ID={1}{0}{1}", Replace(dr("ORG_UNIT_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("GROUP_ID={1}{0}{1}", Replace(dr("GROUP_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("ROW_STATUS={1}{0}{1}", dr("ROW_STATUS").ToString, Chr(34))
					.Append(" />")
				End With
			Next
			Return sb.ToString
		End Function

		Private Function BuildSecPersonasXMLString(ByVal dtSecGroups As DataTable) As String
			Dim sb As New System.Text.StringBuilder()
			For Each dr As DataRow In dtSecGroups.Rows
				With sb
					.AppendFormat("<{0} ", "PERSONA")
					.AppendFormat("ORG_ID={1}{0}{1}", Replace(dr("ORG_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("ORG_UNIT_ID={1}{0}{1}", Replace(dr("ORG_UNIT_ID").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("PERSONA_CODE={1}{0}{1}", Replace(dr("PERSONA_CODE").ToString, "&", "&amp;"), Chr(34))
					.Append(" ")
					.AppendFormat("DEFAULT_FLAG={1}{0}{1}", dr("DEFAULT_FLAG").ToString, Chr(34))
					.Append(" ")
					.AppendFormat("ROW_STATUS={1}{0}{1}", dr("ROW_STATUS").ToString, Chr(34))
					.Append(" />")
				End With
			Next
			Return sb.ToString
		End Function

#Region " AR Batches "

		''' <summary>
		''' Norrero-2345 : Load Open(EDITING) or Available batches into 
		''' </summary>
		''' <param name="BatchStatusCode">Batch Status code to load</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetFarBatches(ByVal BatchStatusCode As String) As IARBatches

			' Norrero-2345 :Find created FAR batches by logged user which are currently still open
			' Norrero-2345 =: Find created FAR batches(for the current user profile only) which are currently still open
			Dim batches As IARBatches = CType(Me.GetCollection(NamespaceEnum.AccountingInfo, "ARBatches"), IARBatches)

			batches.Filter.Add("EDITING_OPERATOR", Me.UserId)
			batches.Filter.Add("BatchTypeCode", "DIRECT_POSTING")
			batches.Filter.Add("BatchStatusCode", BatchStatusCode)
			batches.Filter.Add("EditingOperator", Me.UserId)
			batches.Sort("BatchDate", System.ComponentModel.ListSortDirection.Descending)
			batches.Fill(True)
			Return batches

		End Function

		Private _OpenARBatches As IARBatches
		Public Overrides ReadOnly Property OpenFarBatches() As IARBatches
			Get
				' Norrero-2345 :Find created FAR batches by logged user which are currently still open
				If _OpenARBatches Is Nothing Then
					_OpenARBatches = GetFarBatches("EDITING")
				End If
				Return _OpenARBatches
			End Get
		End Property

		Private _AvailableFarBatches As IARBatches
		Public Overrides ReadOnly Property AvailableFarBatches() As IARBatches
			Get
				If _AvailableFarBatches Is Nothing Then
					_AvailableFarBatches = GetFarBatches("AVAILABLE")
				End If
				Return _AvailableFarBatches
			End Get
		End Property

		Public Overrides Function CloseEditingBatches(ByVal Batches As String) As Boolean
			Dim eBatches As IARBatches = _OpenARBatches
			If String.IsNullOrEmpty(Batches) Then
				Batches = String.Empty
			End If
			Batches = String.Format(",{0},", Batches)
			Dim clearFinancialBatches As Boolean
			For Each batch As IARBatch In eBatches
				If Batches.Contains("," & batch.UniqueKey & ",") Then
					'If batches was changed by another user, calling "MakeBatchAvailable" will raise an error and it will not be published
					' and the collection saving can not be performed.
					batch.MakeBatchAvailable()
					If Not clearFinancialBatches AndAlso batch.OrganizationId = Me.BusinessContext.OrgId AndAlso batch.OrganizationUnitId = Me.BusinessContext.OrgUnitId Then
						clearFinancialBatches = True
					End If
				End If
			Next

			If eBatches.Save() Then
				_AvailableFarBatches = Nothing
				_OpenARBatches = Nothing
				If clearFinancialBatches Then [Global].FinancialBatches.Clear(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
				Return True
			End If

			Return False
		End Function


		Public Overrides Function PostAvailableBatches(ByVal Batches As String) As Boolean
			Dim eBatches As IARBatches = _AvailableFarBatches
			If String.IsNullOrEmpty(Batches) Then
				Batches = String.Empty
			End If
			Batches = String.Format(",{0},", Batches)
			For Each batch As IARBatch In eBatches
				If Batches.Contains("," & batch.UniqueKey & ",") Then
					batch.PostBatch()
				End If

			Next
			If eBatches.Save Then
				_AvailableFarBatches = Nothing
				_OpenARBatches = Nothing
				Return True
			End If

			Return False

		End Function

#End Region
	End Class

End Namespace
