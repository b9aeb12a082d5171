Namespace ThirdPartyInterfaces
''' <summary>
''' All members are Shared, so every caller in the process works through the same GroupMemberDataSet
''' instance. The sync and password methods catch exceptions and report False. The web service
''' lookups let exceptions reach the caller.
''' </summary>
Public Class BusinessObjectsSecurityManagement

    ''' <summary>
    ''' Returns True only when ProcessSync comes back without throwing. The response content is
    ''' never read, and any exception leaves the default False.
    ''' </summary>
    Public Shared Function SetDSN(ByVal OrgId As String, ByVal OrgUnitId As String) As Boolean

        'Declare the function's return variable'
        Dim ReturnValue As Boolean
        Dim SetDSNMsg As CALNENIX.Server.Reporting.Messages.SetFoldersDSNRequest
        Dim SetDSNResp As CALNENIX.Server.Reporting.Messages.SetFoldersDSNResponse

        Try
            'Create the message'
            SetDSNMsg = New CALNENIX.Server.Reporting.Messages.SetFoldersDSNRequest

            'Pass the parameters in'
            SetDSNMsg.BoParms = BOParameters(OrgId, OrgUnitId)

            'Send the message'
            SetDSNResp = App.CurrentDeliveryStrategy.ProcessSync(SetDSNMsg)

            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the messages'
            SetDSNMsg = Nothing
            SetDSNResp = Nothing
        End Try

        'Send the return value back to the caller'
        Return ReturnValue

    End Function

    ''' <summary>
    ''' Sent asynchronously, so True only means the request was queued; the environment may not
    ''' exist yet when this returns. An exception while building or queuing the request leaves the
    ''' default False.
    ''' </summary>
    Public Shared Function CreateEnvironment(ByVal OrganizationId As String, ByVal OrganizationUnitId As String) As Boolean
        'Declare the function's return variable'
        Dim ReturnValue As Boolean
        Dim CreateEnvironmentMsg As CALNENIX.Server.Reporting.Messages.CreateNewEnvironmentRequest

        Try
            'Create the request message'
            CreateEnvironmentMsg = New CALNENIX.Server.Reporting.Messages.CreateNewEnvironmentRequest

            'Get the parameters from the database'
            'Pass in the user's organization unit and org'
            'Pass the Business objects parameters in'
            CreateEnvironmentMsg.BoParms = BOParameters(OrganizationId, OrganizationUnitId)

            'Make sure we pass in the organziation & organization unit into the output json object that will call the
            'SAP Business Objects webservice
            CreateEnvironmentMsg.OrgId = OrganizationId
            ' The org and org unit travel twice, inside BoParms and as message properties, so keep
            ' both in step if either source changes.
            CreateEnvironmentMsg.OrgUnitId = OrganizationUnitId

            'Send the message asynchronously'
            App.CurrentDeliveryStrategy.ProcessAsync(CreateEnvironmentMsg, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseEventHandler(AddressOf AsynchronousResponseHandler)))


            'Set the return value to true because a non-success would result in a generaliziation exception 
            'being thrown
            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the messages'
            CreateEnvironmentMsg = Nothing
        End Try

        'Send the return value back to the caller'
        Return ReturnValue

    End Function


#Region "Synchronization Functions"
    Private Shared _dsGroupMember As DataSet
    ''' <summary>
    ''' Built lazily once and then reused for the life of the process. Only the rows change between
    ''' calls; the column set is fixed here.
    ''' </summary>
    Private Shared ReadOnly Property GroupMemberDataSet() As DataSet
        Get
            If _dsGroupMember Is Nothing Then
                _dsGroupMember = New DataSet()

                ' The fill methods write these exact lowercase column names. A name missing from
                ' this list makes DataRow.Item throw, which the calling sync method catches and
                ' turns into a False result.
                Dim tableGroupMember As DataTable = New DataTable("sec_group_member")
                With tableGroupMember.Columns
                    .Add(New DataColumn("org_id", Type.GetType("System.String")))
                    .Add(New DataColumn("org_unit_id", Type.GetType("System.String")))
                    .Add(New DataColumn("user_id", Type.GetType("System.String")))
                    .Add(New DataColumn("user_password", Type.GetType("System.String")))
                    .Add(New DataColumn("orig_user_password", Type.GetType("System.String")))
                    .Add(New DataColumn("user_descr", Type.GetType("System.String")))
                    .Add(New DataColumn("email_address", Type.GetType("System.String")))
                    .Add(New DataColumn("active_flag", Type.GetType("System.String")))
                    .Add(New DataColumn("user_group", Type.GetType("System.String")))
                    .Add(New DataColumn("user_group_descr", Type.GetType("System.String")))
                    ' super_user_flag is "Y" only on the current-user path; every other fill
                    ' writes "N".
                    .Add(New DataColumn("super_user_flag", Type.GetType("System.String")))
                End With

                _dsGroupMember.Tables.Add(tableGroupMember)
            End If
            Return _dsGroupMember
        End Get
    End Property

    ''' <summary>
    ''' Unlike SynchronizeUser, there is no skip for super users or administrators: the signed-in
    ''' persona is always sent, with its super user flag carried in the row. With AsyncCall False
    ''' the call blocks on the server, and a failure there makes this return False.
    ''' </summary>
    Public Shared Function SynchronizeCurrentUser(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal AsyncCall As Boolean) As Boolean

        Dim ReturnValue As Boolean
        Dim SyncUsersMsg As CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest

        Try

            'Fill the data for the current user
            FillDataForCurrentUser(OrgId, OrgUnitId)

            'If there's any data, send the update message to the reporting server
            If Not _dsGroupMember Is Nothing AndAlso _dsGroupMember.Tables(0).Rows.Count > 0 Then

                ' FillDataForCurrentUser always adds exactly one row, so this branch is taken
                ' whenever the fill did not throw.
                SyncUsersMsg = New CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest
                SyncUsersMsg.BoParms = BOParameters(OrgId, OrgUnitId)
                SyncUsersMsg.dsGroupUsers = _dsGroupMember

                If AsyncCall Then
                    ' On the asynchronous path True only means the request was handed to the
                    ' delivery strategy, not that the server applied it.
                    App.CurrentDeliveryStrategy.ProcessAsync(SyncUsersMsg, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseEventHandler(AddressOf AsynchronousResponseHandler)))
                Else
                    App.CurrentDeliveryStrategy.ProcessSync(SyncUsersMsg)
                End If

            End If
            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the message'
            SyncUsersMsg = Nothing

        End Try

        Return ReturnValue

    End Function

    ''' <summary>
    ''' User is late bound, so ActiveFlag, SuperUserFlag, IsAdministrator, UserId,
    ''' EncryptedPassword, CurrentPassword, UserName and FaxEmailAddress are resolved at run time. A
    ''' missing member throws, and the method returns False. Inactive users, super users and
    ''' administrators are skipped and still count as success.
    ''' </summary>
    Public Shared Function SynchronizeUser(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal User As Object) As Boolean

        Dim ReturnValue As Boolean
        Dim dsGroupMember As DataSet
        Dim SyncUsersMsg As CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest

        Try

            'Not synchronizing deleted user and super user
            If User.ActiveFlag = False OrElse User.SuperUserFlag = True OrElse User.IsAdministrator Then
                'do nothing: return '
                Return True
            End If

            'Fill the data for the regular user
            FillDataForRegularUser(User)

            'If there's any data, send the update message to the reporting server
            If Not _dsGroupMember Is Nothing AndAlso _dsGroupMember.Tables(0).Rows.Count > 0 Then

                SyncUsersMsg = New CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest
                SyncUsersMsg.BoParms = BOParameters(OrgId, OrgUnitId)
                SyncUsersMsg.dsGroupUsers = _dsGroupMember

                App.CurrentDeliveryStrategy.ProcessAsync(SyncUsersMsg, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseEventHandler(AddressOf AsynchronousResponseHandler)))

            End If
            ' Also reached when the user has no group with VIEW on TRS301. Then nothing is sent
            ' and the result is still True.
            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the message'
            SyncUsersMsg = Nothing
            dsGroupMember = Nothing

        End Try

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Group is late bound and must expose ActiveFlag, GroupId, GroupName, OrganizationId.Code and
    ''' OrganizationUnitId.Code. An inactive group returns True without querying or sending
    ''' anything.
    ''' </summary>
    Public Shared Function SynchronizeGroup(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal Group As Object) As Boolean

        Dim ReturnValue As Boolean
        Dim dsGroupMember As DataSet
        Dim SyncUsersMsg As CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest

        Try

            'Not synchronizing deleted group'
            If Group.ActiveFlag = False Then
                'do nothing: return '
                Return True
            End If

            'Fill the data for the group'
            FillDataForGroup(Group)

            'If there's any data, send the update message to the reporting server'
            If Not _dsGroupMember Is Nothing AndAlso _dsGroupMember.Tables(0).Rows.Count > 0 Then

                SyncUsersMsg = New CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest
                SyncUsersMsg.BoParms = BOParameters(OrgId, OrgUnitId)
                SyncUsersMsg.dsGroupUsers = _dsGroupMember

                App.CurrentDeliveryStrategy.ProcessAsync(SyncUsersMsg, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseEventHandler(AddressOf AsynchronousResponseHandler)))

            End If
            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the message'
            SyncUsersMsg = Nothing
            dsGroupMember = Nothing

        End Try

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Sends one row per user and permitted group in a single asynchronous request. True means the
    ''' request was queued, or that no rows were found.
    ''' </summary>
    Public Shared Function SynchronizeAll(Optional ByVal OrgId As String = "", Optional ByVal OrgUnitId As String = "") As Boolean

        Dim ReturnValue As Boolean
        Dim dsGroupMember As DataSet
        Dim SyncUsersMsg As CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest

        Try

            'Fill the data for one -all user
            FillDataAll(OrgId, OrgUnitId)

            'If there's any data, send the update message to the reporting server'
            If Not _dsGroupMember Is Nothing AndAlso _dsGroupMember.Tables(0).Rows.Count > 0 Then
                SyncUsersMsg = New CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest
                SyncUsersMsg.BoParms = BOParameters(OrgId, OrgUnitId)
                SyncUsersMsg.dsGroupUsers = _dsGroupMember

                App.CurrentDeliveryStrategy.ProcessAsync(SyncUsersMsg, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseEventHandler(AddressOf AsynchronousResponseHandler)))

            End If
            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the message'
            SyncUsersMsg = Nothing
            dsGroupMember = Nothing
        End Try

        Return ReturnValue

    End Function

#End Region


#Region "Change Password Functions"
    ''' <summary>
    ''' Same skip rules as SynchronizeUser. Rows come from org unit membership rather than group
    ''' permission, so a user with no permitted group still gets a row for each org unit.
    ''' </summary>
    Public Shared Function ChangePassword(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal User As Object) As Boolean

        Dim ReturnValue As Boolean
        Dim dsGroupMember As DataSet
        Dim SyncUsersMsg As CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest

        Try

            'Not synchronizing deleted user and super user
            If User.ActiveFlag = False OrElse User.SuperUserFlag = True OrElse User.IsAdministrator Then
                'do nothing: return '
                Return True
            End If

            'Fill the data for the regular user
            FillDataForRegularUserChangePassword(User)

            'If there's any data, send the update message to the reporting server
            If Not _dsGroupMember Is Nothing AndAlso _dsGroupMember.Tables(0).Rows.Count > 0 Then

                SyncUsersMsg = New CALNENIX.Server.Reporting.Messages.SyncGroupUsersRequest
                SyncUsersMsg.BoParms = BOParameters(OrgId, OrgUnitId)
                SyncUsersMsg.dsGroupUsers = _dsGroupMember

                App.CurrentDeliveryStrategy.ProcessAsync(SyncUsersMsg, New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseHandlerWrapper(New CALNENIX.Messaging.Asynchronous.CalnenixAsynchronousResponseEventHandler(AddressOf AsynchronousResponseHandler)))
            End If
            ReturnValue = True

        Catch ex As System.Exception

        Finally
            'Release the memory of the message'
            SyncUsersMsg = Nothing
            dsGroupMember = Nothing

        End Try

        Return ReturnValue

    End Function

#End Region

#Region "Web service related functions"
    ''' <summary>
    ''' Get Universe list function
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="UniverseDataset"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    Public Shared Function GetUniverseList(ByVal OrgId As String, ByVal OrgUnitId As String, ByRef UniverseDataset As System.Data.DataSet, ByRef Status As String) As Boolean

        'Create the message'
        Dim GetUniverseListMsg As New CALNENIX.Server.Reporting.Messages.GetUniverseListRequest

        'Pass the parameters in'
        GetUniverseListMsg.BoParms = BOParameters(OrgId, OrgUnitId)
        ' UNIVERSEFOLDER must come from the BUSINESSOBJECTS interface parameters. A Hashtable
        ' returns Nothing for a missing key, so the request would go out with no folder name
        ' rather than fail here.
        GetUniverseListMsg.UniverseFolderName = CType(GetUniverseListMsg.BoParms("UNIVERSEFOLDER"), String)

        'Send the message'
        Dim GetUniverseListResp As CALNENIX.Server.Reporting.Messages.GetUniverseListResponse

        ' There is no Try here. A delivery error, or a response that is not a
        ' GetUniverseListResponse, reaches the caller as an exception.
        GetUniverseListResp = App.CurrentDeliveryStrategy.ProcessSync(GetUniverseListMsg)

        'Return the dataset'
        UniverseDataset = GetUniverseListResp.UniverseListing
        Status = GetUniverseListResp.Status

        ' Always True when no exception is raised; the server's outcome is only in Status.
        Return True

    End Function

    ''' <summary>
    ''' Get the groups in a session - this function is used to be displayed
    ''' in a list of groups that a user can register with for a delta session
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="GroupsDataset"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    Public Shared Function GetAllAvailableGroups(ByVal OrgId As String, ByVal OrgUnitId As String, ByRef GroupsDataset As DataSet, ByRef Status As String) As Boolean


        'Create the message'
        Dim GetAllAvailableGroupsMsg As New CALNENIX.Server.Reporting.Messages.GetAllAvailableGroupsRequest

        'Pass the parameters in'
        GetAllAvailableGroupsMsg.BoParms = BOParameters(OrgId, OrgUnitId)

        'Send the message'
        Dim GetAllAvailableGroupsResp As CALNENIX.Server.Reporting.Messages.GetAllAvailableGroupsResponse
        GetAllAvailableGroupsResp = App.CurrentDeliveryStrategy.ProcessSync(GetAllAvailableGroupsMsg)

        'Return the dataset'
        GroupsDataset = GetAllAvailableGroupsResp.GroupsListing
        Status = GetAllAvailableGroupsResp.Status

        Return True

    End Function

    ''' <summary>
    ''' Get the roles assigned to a specific user or group
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="ObjectId"></param>
    ''' <param name="AssignedRolesDataset"></param>
    ''' <param name="Kind"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    Public Shared Function GetObjectGroupPrivilege(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal ObjectId As String, ByRef AssignedRolesDataset As System.Data.DataSet, ByRef Kind As String, ByRef Status As String) As Boolean


        'Create the message'
        Dim GetObjectGroupPrivilegeMsg As New CALNENIX.Server.Reporting.Messages.GetObjectGroupPrivilegeRequest

        'Pass the parameters in'
        GetObjectGroupPrivilegeMsg.BoParms = BOParameters(OrgId, OrgUnitId)
        GetObjectGroupPrivilegeMsg.ObjectId = ObjectId
        ' Kind is ByRef but only read here, so the caller's value goes out unchanged.
        GetObjectGroupPrivilegeMsg.Kind = Kind

        'Send the message'
        Dim GetObjectGroupPrivilegeResp As CALNENIX.Server.Reporting.Messages.GetObjectGroupPrivilegeResponse
        GetObjectGroupPrivilegeResp = App.CurrentDeliveryStrategy.ProcessSync(GetObjectGroupPrivilegeMsg)

        'Return the dataset'
        AssignedRolesDataset = GetObjectGroupPrivilegeResp.AssignedRoles
        Status = GetObjectGroupPrivilegeResp.Status

        Return True

    End Function

    ''' <summary>
    ''' Set the roles assigned to a specific user or group
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <param name="AssignedRolesDataset"></param>
    ''' <param name="Kind"></param>
    ''' <param name="Status"></param>
    ''' <returns></returns>
    Public Shared Function SetObjectGroupPrivilege(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal AssignedRolesDataset As DataSet, ByRef Kind As String, ByRef Status As String) As Boolean


        'Create the message'
        Dim SetObjectGroupPrivilegeMsg As New CALNENIX.Server.Reporting.Messages.SetObjectGroupPrivilegeRequest

        'Pass the parameters in'
        SetObjectGroupPrivilegeMsg.BoParms = BOParameters(OrgId, OrgUnitId)
        SetObjectGroupPrivilegeMsg.Roles = AssignedRolesDataset
        SetObjectGroupPrivilegeMsg.Kind = Kind

        'Send the message'
        Dim SetObjectGroupPrivilegeResp As CALNENIX.Server.Reporting.Messages.SetObjectGroupPrivilegeResponse
        SetObjectGroupPrivilegeResp = App.CurrentDeliveryStrategy.ProcessSync(SetObjectGroupPrivilegeMsg)

        'Return the status'
        Status = SetObjectGroupPrivilegeResp.Status

        ' As with the other lookups, True only says no exception occurred; check Status for the
        ' result.
        Return True


    End Function

#End Region

    ''' <summary>
    ''' Built fresh on every call from the BUSINESSOBJECTS interface parameters plus five added
    ''' keys. Hashtable.Add throws if a key already exists, so those parameters must not already
    ''' define ORGID, ORGUNITID, TIMSSUSER, PASSWORD or TIMSSCONNECTION. Every request in this class
    ''' uses the default ReportType "TR".
    ''' </summary>
    Public Shared ReadOnly Property BOParameters(ByVal OrgId As String, ByVal OrgUnitId As String, Optional ByVal ReportType As String = "TR") As Hashtable
        Get

            'Declare the hashtable object that will be used to pass into the business object webservice'
            Dim BOParms As New Hashtable

            'Set the parameters for the business objects webservice'
            BOParms = InterfaceParameters.GetParamValues("BUSINESSOBJECTS")

            'Add a new BO parameter we need for the BO call'
            BOParms.Add("ORGID", OrgId)
            BOParms.Add("ORGUNITID", OrgUnitId)
            BOParms.Add("TIMSSUSER", App.Context.UserId)
            ' The password sent is the UserData of the persona for this org and org unit, the same
            ' value FillDataForCurrentUser puts in user_password.
            BOParms.Add("PASSWORD", Personas(OrgId, OrgUnitId).UserData)
            BOParms.Add("TIMSSCONNECTION", ReportType)

            Return BOParms

        End Get
    End Property

    ''' <summary>
    ''' Produces one row per active group that the user belongs to and that grants VIEW on TRS301,
    ''' ordered by org, org unit and group. If there is no such group there are no rows, and the
    ''' caller sends nothing.
    ''' </summary>
    Private Shared Sub FillDataForRegularUser(ByVal User As Object)

        'Clear the dataset'
        GroupMemberDataSet.Tables(0).Rows.Clear()

        'Fill data for new user and synchronization all'
        Dim dsUserGroup As System.Data.DataSet
        ' Only the first table of the result is read. A Nothing DataSet is skipped below, but an
        ' empty first table simply yields no rows.
        dsUserGroup = GetData(GetUserInfoSelectRequest(User.UserId))


        If Not dsUserGroup Is Nothing Then
            For Each drR As DataRow In dsUserGroup.Tables(0).Rows

                Dim drGroupMember As DataRow = GroupMemberDataSet.Tables(0).NewRow
                drGroupMember.Item("org_id") = drR.Item("org_id")
                drGroupMember.Item("org_unit_id") = drR.Item("org_unit_id")

                drGroupMember.Item("user_id") = User.UserId
                drGroupMember.Item("user_password") = User.EncryptedPassword

                'orig_user_password is not used for maintaining the user'
                'Add it here to defend coming upgrade'
                If String.IsNullOrEmpty(User.CurrentPassword) Then
                    ' With no current password the encrypted password is reused, so both password
                    ' columns carry the same value.
                    drGroupMember.Item("orig_user_password") = drGroupMember.Item("user_password")
                Else
                    drGroupMember.Item("orig_user_password") = CALNENIX.Common.Encryption.Encrypt(User.CurrentPassword)
                End If

                drGroupMember.Item("user_descr") = User.UserName
                drGroupMember.Item("email_address") = User.FaxEmailAddress
                drGroupMember.Item("active_flag") = "Y"
                drGroupMember.Item("super_user_flag") = "N"

                drGroupMember.Item("user_group") = drR.Item("group_id")
                drGroupMember.Item("user_group_descr") = drR.Item("group_name")

                GroupMemberDataSet.Tables(0).Rows.Add(drGroupMember)

            Next
        End If

    End Sub

    ''' <summary>
    ''' Always writes exactly one row for the signed-in persona, regardless of group membership or
    ''' permissions.
    ''' </summary>
    Private Shared Sub FillDataForCurrentUser(ByVal OrgId As String, ByVal OrgUnitId As String)

        'Clear the data out of the group member dataset'
        GroupMemberDataSet.Tables(0).Rows.Clear()

        Dim drGroupMember As DataRow = GroupMemberDataSet.Tables(0).NewRow
        Dim User As CALNENIX.API.Core.PersonaSecurityModel
        User = Personas(OrgId, OrgUnitId)

        drGroupMember.Item("org_id") = OrgId
        drGroupMember.Item("org_unit_id") = OrgUnitId

        drGroupMember.Item("user_id") = User.UserId
        ' The persona's UserData goes out as the password, matching the PASSWORD entry built in
        ' BOParameters.
        drGroupMember.Item("user_password") = User.UserData

        'orig_user_password is not used for maintaining the user'
        'Add it here to defend coming upgrade'
        'set it as same as user_password"
        drGroupMember.Item("orig_user_password") = drGroupMember.Item("user_password")

        drGroupMember.Item("user_descr") = User.UserName
        drGroupMember.Item("email_address") = User.FaxEmailAddress
        drGroupMember.Item("active_flag") = "Y"

        If User.IsSuperUser Then
            drGroupMember.Item("super_user_flag") = "Y"
        Else
            drGroupMember.Item("super_user_flag") = "N"
        End If

        'TR reporting is supposed to use master password and so no group membership is needed
        drGroupMember.Item("user_group") = "__PROXY__"
        ' Every current-user row carries this fixed placeholder in place of a real group.
        drGroupMember.Item("user_group_descr") = "__PROXY__"

        User = Nothing

        GroupMemberDataSet.Tables(0).Rows.Add(drGroupMember)

    End Sub


    ''' <summary>
    ''' Reads PSM_ORGUNIT_MEMBER only. It gives one row per org and org unit the user belongs to,
    ''' with no group, permission or active checks, and the group fields are left empty.
    ''' </summary>
    Private Shared Sub FillDataForRegularUserChangePassword(ByVal User As Object)

        'Clear the dataset'
        GroupMemberDataSet.Tables(0).Rows.Clear()

        'Fill data for new user and synchronization all'
        Dim dsUserGroup As System.Data.DataSet
        dsUserGroup = GetData(GetUserInfoSelectRequestForChangePassword(User.UserId))


        If Not dsUserGroup Is Nothing Then
            For Each drR As DataRow In dsUserGroup.Tables(0).Rows

                Dim drGroupMember As DataRow = GroupMemberDataSet.Tables(0).NewRow
                drGroupMember.Item("org_id") = drR.Item("org_id")
                drGroupMember.Item("org_unit_id") = drR.Item("org_unit_id")

                drGroupMember.Item("user_id") = User.UserId
                ' Unlike FillDataForRegularUser, orig_user_password is always built from
                ' CurrentPassword here, with no fallback to the encrypted password.
                drGroupMember.Item("user_password") = User.EncryptedPassword

                'orig_user_password is not used for maintaining the user'
                'Add it here to defend coming upgrade'
                drGroupMember.Item("orig_user_password") = CALNENIX.Common.Encryption.Encrypt(User.CurrentPassword)

                drGroupMember.Item("user_descr") = User.UserName

                drGroupMember.Item("email_address") = User.FaxEmailAddress
                drGroupMember.Item("active_flag") = "Y"
                drGroupMember.Item("super_user_flag") = "N"

                'Need to String.Empty for user_group because of SynchGroupUsers in Delta Transfer"
                drGroupMember.Item("user_group") = ""
                drGroupMember.Item("user_group_descr") = ""

                GroupMemberDataSet.Tables(0).Rows.Add(drGroupMember)

            Next
        End If

    End Sub
    ''' <summary>
    ''' The org and org unit come from the Group object, not from the query rows. The query is
    ''' filtered on the same values, so they match.
    ''' </summary>
    Private Shared Sub FillDataForGroup(ByVal Group As Object)

        'Clear the dataset'
        GroupMemberDataSet.Tables(0).Rows.Clear()

        'Fill data for new user and synchronization all'
        Dim dsAllData As System.Data.DataSet
        dsAllData = GetData(GetGroupInfoSelectRequest(Group))

        If Not dsAllData Is Nothing Then
            For Each drR As DataRow In dsAllData.Tables(0).Rows

                Dim drGroupMember As DataRow = GroupMemberDataSet.Tables(0).NewRow
                drGroupMember.Item("org_id") = Group.OrganizationId.Code
                drGroupMember.Item("org_unit_id") = Group.OrganizationUnitId.Code

                drGroupMember.Item("user_id") = drR.Item("USER_ID")
                ' The group query leaves out null encrypted passwords, so this value is never
                ' DBNull here.
                drGroupMember.Item("user_password") = drR.Item("ENCRYPTED_PASSWORD")
                drGroupMember.Item("orig_user_password") = drGroupMember.Item("user_password")
                drGroupMember.Item("user_descr") = drR.Item("USER_NAME")
                drGroupMember.Item("email_address") = drR.Item("EMAIL_ADDRESS")
                drGroupMember.Item("active_flag") = "Y"
                drGroupMember.Item("super_user_flag") = "N"
                drGroupMember.Item("user_group") = Group.GroupId
                drGroupMember.Item("user_group_descr") = Group.GroupName

                GroupMemberDataSet.Tables(0).Rows.Add(drGroupMember)

            Next
        End If

    End Sub

    ''' <summary>
    ''' One row per user and permitted group, so a user in several such groups appears once per
    ''' group.
    ''' </summary>
    Private Shared Sub FillDataAll(Optional ByVal OrgId As String = "", Optional ByVal OrgUnitId As String = "")

        'Clear the dataset'
        GroupMemberDataSet.Tables(0).Rows.Clear()

        'Fill data for new user and synchronization all'
        Dim dsAllData As System.Data.DataSet
        dsAllData = GetData(GetAllInfoSelectRequest(OrgId, OrgUnitId))

        If Not dsAllData Is Nothing Then
            For Each drR As DataRow In dsAllData.Tables(0).Rows

                Dim drGroupMember As DataRow = GroupMemberDataSet.Tables(0).NewRow
                drGroupMember.Item("org_id") = drR.Item("ORG_ID")
                drGroupMember.Item("org_unit_id") = drR.Item("ORG_UNIT_ID")

                drGroupMember.Item("user_id") = drR.Item("USER_ID")
                drGroupMember.Item("user_password") = drR.Item("ENCRYPTED_PASSWORD")
                drGroupMember.Item("orig_user_password") = drGroupMember.Item("user_password")
                drGroupMember.Item("user_descr") = drR.Item("USER_NAME")
                drGroupMember.Item("email_address") = drR.Item("EMAIL_ADDRESS")
                drGroupMember.Item("active_flag") = "Y"
                drGroupMember.Item("super_user_flag") = "N"
                drGroupMember.Item("user_group") = drR.Item("GROUP_ID")
                drGroupMember.Item("user_group_descr") = drR.Item("GROUP_NAME")

                GroupMemberDataSet.Tables(0).Rows.Add(drGroupMember)

            Next
        End If
    End Sub

    ''' <summary>
    ''' There are no joins or permission filters, so membership in an org unit alone produces a row.
    ''' </summary>
    Private Shared Function GetUserInfoSelectRequestForChangePassword(ByVal UserId As String) As CALNENIX.SqlObjects.SelectRequest

        'Create the select request object'
        Dim OrgMembersSelectRequest As SqlObjects.ISelectRequest
        OrgMembersSelectRequest = New SqlObjects.SelectRequest("OrgUnitMember")

        'Create orgunit member table'
        Dim OrgUnitMemberTable As CALNENIX.SqlObjects.ISelectTable
        OrgUnitMemberTable = New SqlObjects.SelectTable("PSM_ORGUNIT_MEMBER")
        OrgMembersSelectRequest.Tables.Add(OrgUnitMemberTable)

        'Add the result columns needed'
        With OrgUnitMemberTable.ResultColumns
            .Add("ORG_ID")
            .Add("ORG_UNIT_ID")
        End With

        'Add the parameter'
        With OrgMembersSelectRequest.Parameters
            .Add("PSM_ORGUNIT_MEMBER", "USER_ID", "pUserId", UserId)
        End With

        'Sort the final record set by org, org_unit'
        With OrgMembersSelectRequest.OrderByColumns
            .Add("PSM_ORGUNIT_MEMBER", "ORG_ID")
            .Add("PSM_ORGUNIT_MEMBER", "ORG_UNIT_ID")
        End With

        Return OrgMembersSelectRequest

    End Function

    ''' <summary>
    ''' Selects the groups of one user that are active and grant VIEW on TRS301. Only group columns
    ''' are returned; user details come from the User object in the caller.
    ''' </summary>
    Private Shared Function GetUserInfoSelectRequest(ByVal UserId As String) As CALNENIX.SqlObjects.SelectRequest

        'Create the select request object'
        Dim OrgMembersSelectRequest As SqlObjects.ISelectRequest
        OrgMembersSelectRequest = New SqlObjects.SelectRequest("GroupPermission")

        'Create the tables needed'
        Dim GroupTable As CALNENIX.SqlObjects.ISelectTable
        GroupTable = New SqlObjects.SelectTable("PSM_GROUP")
        Dim GroupMemberTable As CALNENIX.SqlObjects.ISelectTable
        GroupMemberTable = New SqlObjects.SelectTable("PSM_GROUP_MEMBER")
        Dim ApplicationPermissionTable As CALNENIX.SqlObjects.ISelectTable
        ApplicationPermissionTable = New SqlObjects.SelectTable("PSM_APPLICATION_PERMISSION")

        'Add them to the select request'
        With OrgMembersSelectRequest.Tables
            .Add(GroupTable)
            .Add(GroupMemberTable)
            .Add(ApplicationPermissionTable)
        End With

        'Add the result columns needed'
        With GroupTable.ResultColumns
            .Add("ORG_ID")
            .Add("ORG_UNIT_ID")
            .Add("GROUP_ID")
            .Add("GROUP_NAME")
        End With

        'Define a series of table joins'
        Dim GroupMember_Group As CALNENIX.SqlObjects.ITableJoin
        GroupMember_Group = New SqlObjects.TableJoin("GroupMember_Group", "PSM_GROUP", "PSM_GROUP_MEMBER")

        With GroupMember_Group.ColumnJoins
            .Add("ORG_ID", "ORG_ID")
            .Add("ORG_UNIT_ID", "ORG_UNIT_ID")
            .Add("GROUP_ID", "GROUP_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(GroupMember_Group)

        Dim AppPermission_Group As CALNENIX.SqlObjects.ITableJoin
        AppPermission_Group = New SqlObjects.TableJoin("AppPermission_Group", "PSM_GROUP", "PSM_APPLICATION_PERMISSION")
        With AppPermission_Group.ColumnJoins
            .Add("ORG_ID", "ORG_ID")
            .Add("ORG_UNIT_ID", "ORG_UNIT_ID")
            .Add("GROUP_ID", "GROUP_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(AppPermission_Group)

        'Add the parameter'
        With OrgMembersSelectRequest.Parameters
            .Add("PSM_GROUP_MEMBER", "USER_ID", "pUserId", UserId)
            ' The TRS301 and VIEW pair is repeated in the group and all-user queries. Change all
            ' three together so every sync path selects the same population.
            .Add("PSM_APPLICATION_PERMISSION", "APPLICATION", "pApplication", "TRS301")
            .Add("PSM_APPLICATION_PERMISSION", "PERMISSION_CODE", "pPermissionCode", "VIEW")
            .Add("PSM_GROUP", "ACTIVE_FLAG", "pActiveFlag", "Y")
        End With

        'Sort the final record set by org, org_unit'
        With OrgMembersSelectRequest.OrderByColumns
            .Add("PSM_GROUP", "ORG_ID")
            .Add("PSM_GROUP", "ORG_UNIT_ID")
            .Add("PSM_GROUP", "GROUP_ID")
        End With

        Return OrgMembersSelectRequest


    End Function

    ''' <summary>
    ''' Selects active, non-super users in one group who have an encrypted password and whose
    ''' membership grants VIEW on TRS301. PSM_GROUP is not joined, so the group's own active flag is
    ''' not checked here; SynchronizeGroup checks it before calling.
    ''' </summary>
    Private Shared Function GetGroupInfoSelectRequest(ByVal Group As Object) As CALNENIX.SqlObjects.SelectRequest

        'Create the select request object'
        Dim OrgMembersSelectRequest As SqlObjects.ISelectRequest
        OrgMembersSelectRequest = New SqlObjects.SelectRequest("UserPermission")

        'Create the tables needed'
        Dim UserTable As CALNENIX.SqlObjects.ISelectTable
        UserTable = New SqlObjects.SelectTable("PSM_USER")
        Dim UserPasswordTable As CALNENIX.SqlObjects.ISelectTable
        UserPasswordTable = New SqlObjects.SelectTable("PSM_USER_PASSWORD")
        Dim GroupMemberTable As CALNENIX.SqlObjects.ISelectTable
        GroupMemberTable = New SqlObjects.SelectTable("PSM_GROUP_MEMBER")
        Dim ApplicationPermissionTable As CALNENIX.SqlObjects.ISelectTable
        ApplicationPermissionTable = New SqlObjects.SelectTable("PSM_APPLICATION_PERMISSION")

        'Add them to the select request'
        With OrgMembersSelectRequest.Tables
            .Add(UserTable)
            .Add(UserPasswordTable)
            .Add(GroupMemberTable)
            .Add(ApplicationPermissionTable)
        End With

        'Add the result columns needed'
        With UserTable.ResultColumns
            .Add("USER_ID")
            .Add("USER_NAME")
            .Add("EMAIL_ADDRESS")
        End With
        UserPasswordTable.ResultColumns.Add("ENCRYPTED_PASSWORD")

        'Define a series of table joins'
        Dim GroupMember_User As CALNENIX.SqlObjects.ITableJoin
        GroupMember_User = New SqlObjects.TableJoin("GroupMember_User", "PSM_USER", "PSM_GROUP_MEMBER")

        With GroupMember_User.ColumnJoins
            .Add("USER_ID", "USER_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(GroupMember_User)

        Dim UserPassword_User As CALNENIX.SqlObjects.ITableJoin
        UserPassword_User = New SqlObjects.TableJoin("UserPassword_User", "PSM_USER", "PSM_USER_PASSWORD")

        With UserPassword_User.ColumnJoins
            .Add("USER_ID", "USER_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(UserPassword_User)


        Dim AppPermission_Group As CALNENIX.SqlObjects.ITableJoin
        ' The permission join goes through the member row's org, org unit and group, so the VIEW
        ' permission must belong to the same group the user is a member of.
        AppPermission_Group = New SqlObjects.TableJoin("AppPermission_Group", "PSM_GROUP_MEMBER", "PSM_APPLICATION_PERMISSION")
        With AppPermission_Group.ColumnJoins
            .Add("ORG_ID", "ORG_ID")
            .Add("ORG_UNIT_ID", "ORG_UNIT_ID")
            .Add("GROUP_ID", "GROUP_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(AppPermission_Group)


        'Add the parameter'
        With OrgMembersSelectRequest.Parameters
            .Add("PSM_USER", "ACTIVE_FLAG", "pActiveFlag", "Y")
            .Add("PSM_USER", "SUPER_USER_FLAG", "pSuperUserFlag", "N")
            .Add("PSM_APPLICATION_PERMISSION", "APPLICATION", "pApplication", "TRS301")
            .Add("PSM_APPLICATION_PERMISSION", "PERMISSION_CODE", "pPermissionCode", "VIEW")
            .Add("PSM_GROUP_MEMBER", "ORG_ID", "pOrgId", Group.OrganizationId.Code)
            .Add("PSM_GROUP_MEMBER", "ORG_UNIT_ID", "pOrgUnitId", Group.OrganizationUnitId.Code)
            .Add("PSM_GROUP_MEMBER", "GROUP_ID", "pGroupId", Group.GroupId)
        End With

        Dim ColumnItem As CALNENIX.SqlObjects.SelectedColumn

        ColumnItem = New CALNENIX.SqlObjects.SelectedColumn("PSM_USER_PASSWORD", "ENCRYPTED_PASSWORD")
        ' Users with no stored encrypted password are left out rather than sent with an empty
        ' password.
        OrgMembersSelectRequest.WhereExpressions.Add(New CALNENIX.SqlObjects.SqlUnaryLogicalExpression(CALNENIX.SqlObjects.SqlUnaryLogicalOperators.IsNotNull, ColumnItem))


        'Sort the final record set by user'
        With OrgMembersSelectRequest.OrderByColumns
            .Add("PSM_USER", "USER_ID")
        End With

        Return OrgMembersSelectRequest


    End Function


    ''' <summary>
    ''' Same user, password and permission filters as GetGroupInfoSelectRequest, with PSM_GROUP
    ''' joined in to supply the group name.
    ''' </summary>
    Private Shared Function GetAllInfoSelectRequest(Optional ByVal OrgId As String = "", Optional ByVal OrgUnitId As String = "") As CALNENIX.SqlObjects.SelectRequest

        'Create the select request object'
        Dim OrgMembersSelectRequest As SqlObjects.ISelectRequest
        OrgMembersSelectRequest = New SqlObjects.SelectRequest("UserPermission")


        'Create the tables needed'
        Dim UserTable As CALNENIX.SqlObjects.ISelectTable
        UserTable = New SqlObjects.SelectTable("PSM_USER")
        Dim UserPasswordTable As CALNENIX.SqlObjects.ISelectTable
        UserPasswordTable = New SqlObjects.SelectTable("PSM_USER_PASSWORD")
        Dim GroupMemberTable As CALNENIX.SqlObjects.ISelectTable
        GroupMemberTable = New SqlObjects.SelectTable("PSM_GROUP_MEMBER")
        Dim GroupTable As CALNENIX.SqlObjects.ISelectTable
        GroupTable = New SqlObjects.SelectTable("PSM_GROUP")
        Dim ApplicationPermissionTable As CALNENIX.SqlObjects.ISelectTable
        ApplicationPermissionTable = New SqlObjects.SelectTable("PSM_APPLICATION_PERMISSION")

        'Add them to the select request'
        With OrgMembersSelectRequest.Tables
            .Add(UserTable)
            .Add(UserPasswordTable)
            .Add(GroupTable)
            .Add(GroupMemberTable)
            .Add(ApplicationPermissionTable)
        End With

        'Add the result columns needed'
        With UserTable.ResultColumns
            .Add("USER_ID")
            .Add("USER_NAME")
            .Add("EMAIL_ADDRESS")
        End With

        With GroupTable.ResultColumns
            .Add("ORG_ID")
            .Add("ORG_UNIT_ID")
            .Add("GROUP_ID")
            .Add("GROUP_NAME")
        End With

        UserPasswordTable.ResultColumns.Add("ENCRYPTED_PASSWORD")

        'Define a series of table joins'
        Dim GroupMember_User As CALNENIX.SqlObjects.ITableJoin
        GroupMember_User = New SqlObjects.TableJoin("GroupMember_User", "PSM_USER", "PSM_GROUP_MEMBER")

        With GroupMember_User.ColumnJoins
            .Add("USER_ID", "USER_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(GroupMember_User)

        Dim UserPassword_User As CALNENIX.SqlObjects.ITableJoin
        UserPassword_User = New SqlObjects.TableJoin("UserPassword_User", "PSM_USER", "PSM_USER_PASSWORD")

        With UserPassword_User.ColumnJoins
            .Add("USER_ID", "USER_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(UserPassword_User)

        Dim AppPermission_Group As CALNENIX.SqlObjects.ITableJoin
        AppPermission_Group = New SqlObjects.TableJoin("AppPermission_Group", "PSM_GROUP_MEMBER", "PSM_APPLICATION_PERMISSION")
        With AppPermission_Group.ColumnJoins
            .Add("ORG_ID", "ORG_ID")
            .Add("ORG_UNIT_ID", "ORG_UNIT_ID")
            .Add("GROUP_ID", "GROUP_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(AppPermission_Group)

        Dim GroupMember_Group As CALNENIX.SqlObjects.ITableJoin
        GroupMember_Group = New SqlObjects.TableJoin("GroupMember_Group", "PSM_GROUP_MEMBER", "PSM_GROUP")
        With GroupMember_Group.ColumnJoins
            .Add("ORG_ID", "ORG_ID")
            .Add("ORG_UNIT_ID", "ORG_UNIT_ID")
            .Add("GROUP_ID", "GROUP_ID")
        End With
        OrgMembersSelectRequest.TableJoins.Add(GroupMember_Group)

        'Add the parameter'
        With OrgMembersSelectRequest.Parameters
            .Add("PSM_USER", "ACTIVE_FLAG", "pActiveFlag", "Y")
            .Add("PSM_USER", "SUPER_USER_FLAG", "pSuperUserFlag", "N")
            .Add("PSM_APPLICATION_PERMISSION", "APPLICATION", "pApplication", "TRS301")
            .Add("PSM_APPLICATION_PERMISSION", "PERMISSION_CODE", "pPermissionCode", "VIEW")
            If OrgId.Length > 0 Then .Add("PSM_GROUP_MEMBER", "ORG_ID", "pOrgId", OrgId)
            If OrgUnitId.Length > 0 Then .Add("PSM_GROUP_MEMBER", "ORG_UNIT_ID", "pOrgUnitId", OrgUnitId)
        End With

        Dim ColumnItem As CALNENIX.SqlObjects.SelectedColumn

        ColumnItem = New CALNENIX.SqlObjects.SelectedColumn("PSM_USER_PASSWORD", "ENCRYPTED_PASSWORD")
        OrgMembersSelectRequest.WhereExpressions.Add(New CALNENIX.SqlObjects.SqlUnaryLogicalExpression(CALNENIX.SqlObjects.SqlUnaryLogicalOperators.IsNotNull, ColumnItem))

        'Sort the final record set by org, org_unit, group, user'
        With OrgMembersSelectRequest.OrderByColumns
            ' This ordering keeps each group's members together within the request.
            .Add("PSM_GROUP", "ORG_ID")
            .Add("PSM_GROUP", "ORG_UNIT_ID")
            .Add("PSM_GROUP", "GROUP_ID")
            .Add("PSM_USER", "USER_ID")
        End With

        Return OrgMembersSelectRequest


    End Function

    ''' <summary>
    ''' Callers guard only against a Nothing DataSet, so App.Execute must always return a result
    ''' object.
    ''' </summary>
    Private Shared Function GetData(ByVal SelectReq As CALNENIX.SqlObjects.ISelectRequest) As DataSet

        'Call the platform to get the data'
        Dim queryResults As CALNENIX.SqlObjects.IQueryResult = App.Execute(SelectReq)

        'Return the dataset back to the caller'
        Return queryResults.DataSet

    End Function


    Private Shared Sub AsynchronousResponseHandler(message As Messaging.IMessage, responseProvider As Messaging.Asynchronous.IMessageProvider)

    End Sub

End Class
End Namespace
