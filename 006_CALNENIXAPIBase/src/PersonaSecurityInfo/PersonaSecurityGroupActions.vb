' Extends the generated persona security group and group member classes with editing logic. The
' group keeps users and access points split into member and non-member collections, and each
' assign or unassign call moves one entry from one side to the other. The non-member lists are
' built on first access from the full collection minus the current members. Application
' permissions are shown through two DataViews that FillApplicationPermissions must build before
' MemberPermissions or NonMemberPermissions return anything but Nothing. Saving goes through
' stored procedures, and the member class derives its display names from related info objects.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.Generated
Imports SFBulkAPIConnector
Imports Milerel.DataServices.Common
Imports CALNENIX.SqlObjects
Imports CALNENIX.DataAccess

Namespace PersonaSecurityInfo

	<Serializable()> _
	Public Class PersonaSecurityGroup
		Inherits Generated.PersonaSecurityInfo.PersonaSecurityGroup


#Region "Private Members"

		Private _IsSelected As Boolean
		''' <summary>
		''' Cache for the NonMembers property; Nothing means the list has not been built yet, and
		''' once built it changes only through the assign and unassign methods.
		''' </summary>
		Private _NonMembers As IPersonaSecurityUsers
		Private _NonMemberAccesspoints As IPersonaSecurityAccesspoints
		''' <summary>
		''' Set only by FillApplicationPermissions; stays Nothing until that runs, and each call
		''' replaces the view.
		''' </summary>
		Private _NonMemberPermissions As System.Data.DataView
		Private _MemberPermissions As System.Data.DataView

#End Region

#Region "Constructors" 'REGION: Constructors *****************************************************************************************************************

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		''' <summary>
		''' The parameterless base constructor runs implicitly here, and SetEditability then applies
		''' the insert restrictions.
		''' </summary>
		Public Sub New()

			SetEditability()

		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)

			MyBase.New(Container)
			SetEditability()

		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

			MyBase.New(Container, Row)
			SetEditability()

		End Sub

		Public Sub New(ByVal Schema As ISchema)

			MyBase.New(Schema)
			SetEditability()

		End Sub

#End Region

#Region "Public Overrides" 'REGION: Public Overrides ****************************************************************************************************************************************

		''' <summary>
		''' The base commands come first, and an active group gets one more request appended at the
		''' end of the set.
		''' </summary>
		Public Overrides Function GetCommands() As Interfaces.IRequestSet

			Dim oRequestSet As Interfaces.IRequestSet = MyBase.GetCommands()

			If Me.ActiveFlag Then
				oRequestSet.Add(Me.GetUpdateEncryptedPasswordCommand())
			End If


			Return oRequestSet

		End Function

		''' <summary>
		''' Moves one user to the member side. Reading NonMembers here may build that list for the
		''' first time, and that build already leaves out current members.
		''' </summary>
		Public Overrides Sub AssignMember(ByVal UserId As String)

			Dim oMember As IPersonaSecurityGroupMember
			Dim oNonMember As IPersonaSecurityUser

			oNonMember = CType(Me.NonMembers.FindObject("UserId", UserId), IPersonaSecurityUser)
			If Not oNonMember Is Nothing Then
				Me.NonMembers.Remove(oNonMember)
			End If

			oMember = CType(Me.Members.FindObject("UserId", UserId), IPersonaSecurityGroupMember)
			' Assigning a user who is already a member does nothing; a new member is stamped with
			' the business context organization and unit and this group's id.
			If oMember Is Nothing Then
				oMember = Me.Members.AddNew
				With oMember
					.OrganizationId = Me.BusinessContext.OrgId
					.OrganizationUnitId = Me.BusinessContext.OrgUnitId
					.GroupId = Me.GroupId
					.UserId = UserId
				End With
			End If

		End Sub

		Public Overrides Sub AssignMemberAll()

			Dim iCount As Integer
			Dim i As Integer

			' Count is taken once, and index 0 is read each pass because every AssignMember call
			' removes that user from NonMembers. With 3 non-members, iCount is 2, the loop runs 3
			' times and the list ends empty.
			iCount = Me.NonMembers.Count - 1
			For i = 0 To iCount
				AssignMember(Me.NonMembers(0).UserId)
			Next

		End Sub

		Public Overrides Sub UnAssignMember(ByVal UserId As String)

			Dim oMember As IPersonaSecurityGroupMember
			Dim oNonMember As IPersonaSecurityUser
			' Falls back to the id as the display name when the user is not found among the
			' members.
			Dim sUserName As String = UserId

			oMember = CType(Me.Members.FindObject("UserId", UserId), IPersonaSecurityGroupMember)
			If Not oMember Is Nothing Then
				sUserName = oMember.UserName
				Me.Members.Remove(oMember)
			End If

			oNonMember = CType(Me.NonMembers.FindObject("UserId", UserId), IPersonaSecurityUser)
			' The user is re-added with only id and name, and the list is not sorted again; Sort
			' runs only when NonMembers is first built.
			If oNonMember Is Nothing Then
				oNonMember = Me.NonMembers.AddNew
				With oNonMember
					.UserId = UserId
					.UserName = sUserName
				End With
			End If

		End Sub

		Public Overrides Sub UnAssignMemberAll()

			Dim iCount As Integer
			Dim i As Integer

			' Same shrinking-list pattern as AssignMemberAll: each UnAssignMember call removes
			' Members(0), so the next pass sees the next member.
			iCount = Me.Members.Count - 1
			For i = 0 To iCount
				UnAssignMember(Me.Members(0).UserId)
			Next

		End Sub

		''' <summary>
		''' Access-point counterpart of AssignMember: removes the code from the non-member side and
		''' adds a permission row for this group if there is none yet.
		''' </summary>
		Public Overrides Sub AssignAccesspoint(ByVal AccesspointCode As String)

			Dim oNonMember As IPersonaSecurityAccesspoint
			Dim oMember As IPersonaSecurityAccesspointPermission

			oNonMember = CType(Me.NonMemberAccesspoints.FindObject("AccesspointCode", AccesspointCode), IPersonaSecurityAccesspoint)
			If Not oNonMember Is Nothing Then
				Me.NonMemberAccesspoints.Remove(oNonMember)
			End If

			oMember = CType(Me.MemberAccesspoints.FindObject("AccesspointCode", AccesspointCode), IPersonaSecurityAccesspointPermission)
			If oMember Is Nothing Then
				oMember = Me.MemberAccesspoints.AddNew
				With oMember
					.GroupId = Me.GroupId
					.AccesspointCode = AccesspointCode
				End With
			End If

		End Sub

		Public Overrides Sub AssignAccesspointAll()

			Dim iCount As Integer
			Dim i As Integer

			iCount = Me.NonMemberAccesspoints.Count - 1
			For i = 0 To iCount
				AssignAccesspoint(Me.NonMemberAccesspoints(0).AccesspointCode)
			Next

		End Sub

		Public Overrides Sub UnAssignAccesspoint(ByVal AccesspointCode As String)

			Dim oNonMember As IPersonaSecurityAccesspoint
			Dim oMember As IPersonaSecurityAccesspointPermission
			' Falls back to the code as the description when the access point is not currently
			' assigned.
			Dim sAccesspointDescription As String = AccesspointCode

			oMember = CType(Me.MemberAccesspoints.FindObject("AccesspointCode", AccesspointCode), IPersonaSecurityAccesspointPermission)
			If Not oMember Is Nothing Then
				sAccesspointDescription = oMember.AccesspointDescription
				Me.MemberAccesspoints.Remove(oMember)
			End If

			oNonMember = CType(Me.NonMemberAccesspoints.FindObject("AccesspointCode", AccesspointCode), IPersonaSecurityAccesspoint)
			If oNonMember Is Nothing Then
				oNonMember = Me.NonMemberAccesspoints.AddNew
				With oNonMember
					.AccesspointCode = AccesspointCode
					.AccesspointDescription = sAccesspointDescription
				End With
			End If

		End Sub

		Public Overrides Sub UnAssignAccesspointAll()

			Dim iCount As Integer
			Dim i As Integer

			' Each UnAssignAccesspoint call removes MemberAccesspoints(0), so the loop drains the
			' assigned list in its current order.
			iCount = Me.MemberAccesspoints.Count - 1
			For i = 0 To iCount
				UnAssignAccesspoint(Me.MemberAccesspoints(0).AccesspointCode)
			Next

		End Sub

		''' <summary>
		''' Builds two views over the same PSM_PERMISSION table of the application's available
		''' permissions, one for permissions the group holds and one for the rest. If the
		''' application is unknown, the method returns and any earlier views are left in place.
		''' </summary>
		Public Overrides Sub FillApplicationPermissions(ByVal Application As String)

			Dim iCount As Integer
			Dim oApplication As IPersonaSecurityApplication
			Dim sTemp As New System.Text.StringBuilder

			oApplication = CType(Me.AllApplications.FindObject("Application", Application), IPersonaSecurityApplication)
			If oApplication Is Nothing Then Return

			_MemberPermissions = New DataView(oApplication.AvailablePermissions.Dataset.Tables("PSM_PERMISSION"))
			_NonMemberPermissions = New DataView(oApplication.AvailablePermissions.Dataset.Tables("PSM_PERMISSION"))
			' A filter that matches no row, so the member view is empty when the group holds
			' nothing for this application.
			_MemberPermissions.RowFilter = "1=2"
			_NonMemberPermissions.RowFilter = "APPLICATION_TYPE_CODE = '" & oApplication.ApplicationTypeCodeString & "'"

			' Collects quoted codes for this application as a list such as ", 'A', 'B'".
			For iCount = 0 To Me.MemberApplicationPermissions.Count - 1
				If Me.MemberApplicationPermissions(iCount).Application = Application Then
					With sTemp
						.Append(", '")
						.Append(Me.MemberApplicationPermissions(iCount).PermissionCode)
						.Append("'")
					End With
				End If
			Next
			If sTemp.Length > 0 Then
				' StringBuilder.Remove changes sTemp itself, so the two calls strip different
				' characters. ", 'A', 'B'" first becomes " 'A', 'B'" for the IN list, then "'A',
				' 'B'" for the NOT IN list. Both are valid lists.
				_MemberPermissions.RowFilter = "APPLICATION_TYPE_CODE = '" & oApplication.ApplicationTypeCodeString & "' AND PERMISSION_CODE IN (" & _
																	 sTemp.Remove(0, 1).ToString & ")"
				_NonMemberPermissions.RowFilter = "APPLICATION_TYPE_CODE = '" & oApplication.ApplicationTypeCodeString & "' AND PERMISSION_CODE NOT IN (" & _
																	 sTemp.Remove(0, 1).ToString & ")"
			End If

		End Sub

		''' <summary>
		''' Looks up by both Application and PermissionCode, so a repeat call adds nothing. The
		''' filters are fixed strings, so the DataViews change only when FillApplicationPermissions
		''' runs again.
		''' </summary>
		Public Overrides Sub AssignApplicationPermission(ByVal Application As String, ByVal PermissionCode As String)

			Dim oMember As IPersonaSecurityApplicationPermission
			Dim oDictionary As New System.Collections.Specialized.ListDictionary

			oDictionary.Add("Application", Application)
			oDictionary.Add("PermissionCode", PermissionCode)
			oMember = CType(Me.MemberApplicationPermissions.FindObject(oDictionary), IPersonaSecurityApplicationPermission)
			If oMember Is Nothing Then
				oMember = Me.MemberApplicationPermissions.AddNew
				With oMember
					.Application = Application
					.PermissionCode = PermissionCode
					.GroupId = Me.GroupId
				End With
			End If

		End Sub

		Public Overrides Sub AssignApplicationPermissionAll(ByVal Application As String)

			Dim iCount As Integer
			Dim i As Integer
			Dim oApplication As IPersonaSecurityApplication

			oApplication = CType(Me.AllApplications.FindObject("Application", Application), IPersonaSecurityApplication)
			If oApplication Is Nothing Then Return
			' Indexes with i rather than 0 because AssignApplicationPermission leaves
			' AvailablePermissions unchanged.
			iCount = oApplication.AvailablePermissions.Count - 1
			For i = 0 To iCount
				AssignApplicationPermission(Application, oApplication.AvailablePermissions(i).PermissionCode)
			Next

		End Sub

		''' <summary>
		''' Removes the matching permission if present; there is no non-member collection to add it
		''' back to.
		''' </summary>
		Public Overrides Sub UnAssignApplicationPermission(ByVal Application As String, ByVal PermissionCode As String)

			Dim oMember As IPersonaSecurityApplicationPermission
			Dim oDictionary As New System.Collections.Specialized.ListDictionary

			oDictionary.Add("Application", Application)
			oDictionary.Add("PermissionCode", PermissionCode)
			oMember = CType(Me.MemberApplicationPermissions.FindObject(oDictionary), IPersonaSecurityApplicationPermission)

			If Not oMember Is Nothing Then
				Me.MemberApplicationPermissions.Remove(oMember)
			End If

		End Sub

		Public Overrides Sub UnAssignApplicationPermissionAll(ByVal Application As String)

			Dim iCount As Integer
			Dim i As Integer
			Dim oApplication As IPersonaSecurityApplication

			oApplication = CType(Me.AllApplications.FindObject("Application", Application), IPersonaSecurityApplication)
			If oApplication Is Nothing Then Return
			iCount = oApplication.AvailablePermissions.Count - 1
			For i = 0 To iCount
				UnAssignApplicationPermission(Application, oApplication.AvailablePermissions(i).PermissionCode)
			Next

		End Sub

		Public Overrides Sub SynchronizeWithBOEnvironment(Optional IsNewGroup As Boolean = False)
			' Passes the business context organization and unit together with this group to the
			' external synchronization routine.
			ThirdPartyInterfaces.BusinessObjectsSecurityManagement.SynchronizeGroup(BusinessContext.OrgId, BusinessContext.OrgUnitId, Me)
		End Sub

		''' <summary>
		''' Writes the rows of the given table to the database through usp_SaveAssignedApplications
		''' and returns the query's Success flag. The table must have APPLICATION, PERMISSION_CODE
		''' and ROW_STATUS columns. The in-memory permission collections are not touched.
		''' </summary>
		Public Overrides Function SaveApplicationPermissions(ApplicationPermissionsTable As DataTable) As Boolean
			Dim oQueryRequest As IQueryRequest
			Dim oQueryResult As IQueryResult = Nothing
			Dim oStoredProcRequest As IStoredProcedureRequest = Nothing
			oQueryRequest = Nothing

			Dim sPermissionXMLString As String = String.Empty

			sPermissionXMLString = BuildApplicationPermissionXMLString(ApplicationPermissionsTable)

			oStoredProcRequest = New StoredProcedureRequest("usp_SaveAssignedApplications")

			With oStoredProcRequest.InvocationParameters
				.Add(New StoredProcedureParameterItem("@ip_xml", sPermissionXMLString, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("@ip_GroupId", Me.GroupId, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("@ip_OrgId", Me.OrganizationIdString, ParameterDirection.Input))
				.Add(New StoredProcedureParameterItem("@ip_OrgUnitId", Me.OrganizationUnitIdString, ParameterDirection.Input))
				' The current application user id is sent in upper case as the operator.
				.Add(New StoredProcedureParameterItem("@ip_AddOper", [Global].App.Context.UserId.ToUpper, ParameterDirection.Input))
			End With

			oQueryRequest = New QueryRequest(oStoredProcRequest, Nothing)
			oQueryResult = [Global].App.Execute(oQueryRequest)

			Return (oQueryResult.Success)
		End Function

#End Region

#Region "Public Overridable Properties" 'REGION: Public Overridable Properties *************************************************************************************

		''' <summary>
		''' On first access, fills every user, removes anyone already in Members and sorts by UserId
		''' ascending; later calls return the cached list.
		''' </summary>
		Public Overrides ReadOnly Property NonMembers() As IPersonaSecurityUsers
			Get
				If _NonMembers Is Nothing Then
					Dim oMember As IPersonaSecurityGroupMember
					Dim oNonMember As IPersonaSecurityUser
					_NonMembers = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityUsers")
					_NonMembers.Fill()
					For Each oMember In Me.Members
						oNonMember = CType(_NonMembers.FindObject("UserId", oMember.UserId), IPersonaSecurityUser)
						If Not oNonMember Is Nothing Then
							_NonMembers.Remove(oNonMember)
						End If
					Next
					_NonMembers.Sort("UserId", ComponentModel.ListSortDirection.Ascending)
				End If

				Return _NonMembers
			End Get
		End Property

		''' <summary>
		''' Same lazy build as NonMembers, using all access points minus those in
		''' MemberAccesspoints, sorted by AccesspointCode.
		''' </summary>
		Public Overrides ReadOnly Property NonMemberAccesspoints() As IPersonaSecurityAccesspoints
			Get
				If _NonMemberAccesspoints Is Nothing Then
					Dim oMember As IPersonaSecurityAccesspointPermission
					Dim oNonMember As IPersonaSecurityAccesspoint
					_NonMemberAccesspoints = Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo, "PersonaSecurityAccesspoints")
					_NonMemberAccesspoints.Fill()
					For Each oMember In Me.MemberAccesspoints
						oNonMember = CType(_NonMemberAccesspoints.FindObject("AccesspointCode", oMember.AccesspointCode), IPersonaSecurityAccesspoint)
						If Not oNonMember Is Nothing Then
							_NonMemberAccesspoints.Remove(oNonMember)
						End If
					Next
					_NonMemberAccesspoints.Sort("AccesspointCode", ComponentModel.ListSortDirection.Ascending)
				End If

				Return _NonMemberAccesspoints
			End Get
		End Property

		''' <summary>
		''' Returns Nothing until FillApplicationPermissions has found the application at least
		''' once.
		''' </summary>
		Public Overrides ReadOnly Property MemberPermissions() As System.Data.DataView
			Get
				Return _MemberPermissions
			End Get
		End Property

		Public Overrides ReadOnly Property NonMemberPermissions() As System.Data.DataView
			Get
				Return _NonMemberPermissions
			End Get
		End Property

#End Region

#Region "Properties" 'REGION: Properties ******************************************************

		Public Overrides Property OrganizationId As Core.ICode
			Get
				Return MyBase.OrganizationId
			End Get
			Set(ByVal value As Core.ICode)
				' The unit code is cleared when either the old or the new organization is Nothing,
				' or when the codes differ. A change from "A" to "B" clears the unit, while
				' setting "A" again keeps it.
				If MyBase.OrganizationId Is Nothing OrElse value Is Nothing OrElse MyBase.OrganizationIdString <> value.Code Then
					Me.OrganizationUnitId.Code = ""
				End If
				MyBase.OrganizationId = value
			End Set
		End Property

#End Region

#Region "Private Methods"

		''' <summary>
		''' For users who are not super users in the business context organization and unit, the
		''' organization and unit fields are made read-only on insert.
		''' </summary>
		Private Sub SetEditability()
			If Not [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).IsSuperUser Then
				Me.Schema.Item("OrganizationId").IsReadOnly.OnInsert = True
				Me.Schema.Item("OrganizationUnitId").IsReadOnly.OnInsert = True
			End If
		End Sub

		Private Function GetUpdateEncryptedPasswordCommand() As Interfaces.IRequest
			Dim oSQL As System.Text.StringBuilder
			Dim oRequest As Interfaces.IRequest

			oSQL = New System.Text.StringBuilder

			With oSQL
				' Each value has its single quotes doubled so it fits inside the quoted SQL
				' literals of the Exec statement.
				.AppendFormat("Exec dbo.usp_UpdateAdminGroupUsers '{0}', '{1}', '{2}' ", Replace(CStr(Me.GroupId), "'", "''"), Replace(Me.OrganizationIdString, "'", "''"), Replace(Me.OrganizationUnitIdString, "'", "''"))
			End With

			oRequest = New DataAccess.SimpleRequest("UpdateEncryptedPassword", oSQL.ToString, Nothing)

			Return oRequest

		End Function

		''' <summary>
		''' Writes one self-closing APPLPERMISSION element per row, with no root element; an empty
		''' table gives an empty string. A row ("X", "P1", "A") becomes &lt;APPLPERMISSION
		''' APPLICATION="X" PERMISSION_CODE="P1" ROW_STATUS="A" /&gt;.
		''' </summary>
		Private Function BuildApplicationPermissionXMLString(dtApplPermission As DataTable) As String
			Dim oSQL As New System.Text.StringBuilder

			For Each dr As DataRow In dtApplPermission.Rows
				With oSQL
					.AppendFormat("<{0} ", "APPLPERMISSION")                        ' Element Name
					' SecurityElement.Escape turns characters such as quotes, ampersands and angle
					' brackets into entities so the value cannot break out of the attribute.
					.AppendFormat("APPLICATION={1}{0}{1}", System.Security.SecurityElement.Escape(dr("APPLICATION").ToString), ControlChars.Quote)
					.Append(" ")
					.AppendFormat("PERMISSION_CODE={1}{0}{1}", System.Security.SecurityElement.Escape(dr("PERMISSION_CODE").ToString), ControlChars.Quote)
					.Append(" ")
					.AppendFormat("ROW_STATUS={1}{0}{1}", dr("ROW_STATUS").ToString, ControlChars.Quote)
					.Append(" />")
				End With
			Next

			Return oSQL.ToString
		End Function

#End Region

	End Class

	''' <summary>
	''' Adds display properties on top of the generated member class, and its constructors only
	''' forward to the base class.
	''' </summary>
	<Serializable()> _
	Public Class PersonaSecurityGroupMember
		Inherits Generated.PersonaSecurityInfo.PersonaSecurityGroupMember

#Region "Constructors" 'REGION: Constructors **************************************************

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

			MyBase.New(info, context)

		End Sub

		Public Sub New()

		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)

			MyBase.New(Container)

		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

			MyBase.New(Container, Row)

		End Sub

		Public Sub New(ByVal Schema As ISchema)

			MyBase.New(Schema)

		End Sub

#End Region

#Region "Properties" 'REGION: Properties ******************************************************

		''' <summary>
		''' Returns an empty string instead of Nothing when no related user record is loaded.
		''' </summary>
		Public Overrides ReadOnly Property UserName() As String
			Get
				If Not Me.UserInfo Is Nothing Then
					Return Me.UserInfo.UserName
				Else
					Return ""
				End If
			End Get
		End Property

		''' <summary>
		''' Returns an empty string when no related group record is loaded.
		''' </summary>
		Public Overrides ReadOnly Property GroupName() As String
			Get
				If Not Me.GroupInfo Is Nothing Then
					Return Me.GroupInfo.GroupName
				Else
					Return ""
				End If
			End Get
		End Property

		Public Overrides ReadOnly Property IsObjectStateAdded As Boolean
			Get
				' True only for the Added state, so members that are loaded, modified or deleted
				' all report False.
				Return Me.ObjectState = BusinessObjectState.Added
			End Get
		End Property

#End Region

	End Class

End Namespace
