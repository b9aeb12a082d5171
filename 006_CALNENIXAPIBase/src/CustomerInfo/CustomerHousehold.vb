' Extends the generated household business object with the rules for building and keeping a
' household: adding and removing members, choosing their roles and the shared address, dissolving,
' and saving. Member changes go through AddMember and RemoveMember, which record pending state in
' private fields (_OldAddressId, _RemovedMemberIds, _AddressOwnerMoved). Validate derives flags
' from that state and captures the stored address id. GetCommands turns removed members into an
' address update, and UpdateHouseholdAddress passes the captured id to a stored procedure.
' Read-only properties run database lookups and cache order, interaction and membership lists on
' first use.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.DataAccess
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.CustomerInfo.Helpers
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest


Namespace CustomerInfo
<Serializable()>
Public Class CustomerHousehold
    Inherits CALNENIX.API.Generated.CustomerInfo.CustomerHousehold

#Region "Private Variables and Properties"
    Private _UpdateDissolveStauts As Boolean
    ''' <summary>
    ''' Cached result sets for GetLatestInteractions, one per fill type; Nothing means not loaded
    ''' yet or emptied by a refresh.
    ''' </summary>
    Private _latestActivities As DataSet = Nothing
    Private _latestOrders As DataSet = Nothing
    Private _latestGifts As DataSet = Nothing
    ''' <summary>
    ''' AddressId as stored, captured in Validate for existing households. UpdateHouseholdAddress
    ''' and the bad-address update treat it as the address being replaced, and a load or a
    ''' successful refresh resets it to 0.
    ''' </summary>
    Private _OldAddressId As Long
    ''' <summary>
    ''' Keys of the form master|sub for members inactivated since the last GetCommands. Their rows
    ''' on the household address are marked BAD when commands are built, and the list is then
    ''' cleared.
    ''' </summary>
    Private _RemovedMemberIds As List(Of String)
    ''' <summary>
    ''' Set when the member that owns the household address is removed from an ACTIVE household. It
    ''' lets Validate skip the invalid-address issue and makes UpdateHouseholdAddress clear the
    ''' address.
    ''' </summary>
    Private _AddressOwnerMoved As Boolean = False
    ''' <summary>
    ''' Snapshot of the active members, built on the first read of ActiveMembers and not rebuilt
    ''' afterwards.
    ''' </summary>
    Private _ActiveMembers As CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers = Nothing
    ''' <summary>
    ''' Filtered membership lists, each built once from _AllOrderMembershipInfoViewList. The plain
    ''' ones are limited to the current organization and unit; the All ones are not.
    ''' </summary>
    Private _MembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing
    Private _AllMembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing
    Private _MembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing
    Private _AllMembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing
    Private _MembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing
    Private _AllMembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing
    ''' <summary>
    ''' Every membership row of the household, sorted newest order first, filled once and reused as
    ''' the source of the filtered lists.
    ''' </summary>
    Private _AllOrderMembershipInfoViewList As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList = Nothing

#End Region
    ''' <summary>
    ''' Each constructor only forwards to the matching base constructor: deserialization, a new
    ''' object, one inside a collection, one built from a data row, and one from a schema.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
      ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)


    End Sub

    Public Sub New()
        MyBase.New()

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

#Region "Friend Methods"
    ''' <summary>
    ''' After a load, reapply the status-dependent read-only and required flags and drop any pending
    ''' address and removed-member state, so nothing from an earlier edit carries into the next
    ''' save.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        SetReadOnly(False)
        _OldAddressId = 0
        _RemovedMemberIds = Nothing
    End Sub

    'Override the BuildRow method to address Bug#:0002829-this is a temporary fix
    Protected Overrides Sub BuildRow()
        ' SetReadOnly(False) runs after the base builds the row, so a DISSOLVED status again locks
        ' the status and relaxes the AddressId and MasterCustomerId requirements.
        MyBase.BuildRow()
        SetReadOnly(False)
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Adds a constituent as a new member and picks its role. A HOUSEHOLD-class constituent becomes
    ''' the household's own customer id, and a default name and address are filled in when they are
    ''' still missing. Returns the new member, or Nothing when the id is empty, the constituent is
    ''' already active in a household, or a second HOUSEHOLD constituent is offered.
    ''' </summary>
    Public Overrides Function AddMember(ByVal CustomerId As String, ByVal SubId As Integer) As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember

        Dim ValidCustomerId As Boolean
        Dim NewMember As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember = Nothing

        ' The condition is true only for a saved household whose stored status is set and is not
        ' ACTIVE, e.g. DISSOLVED. New households have an empty original status and pass.
        InvalidHouseholdMemberIssue.Assert(Not (String.IsNullOrEmpty(OriginalStatusValue) OrElse String.Equals(OriginalStatusValue, "ACTIVE")), _
                                           Me, _
                                           String.Format("Cannot add member into a {0} Household.", HouseholdStatusCode.Description))

        If (Not String.IsNullOrEmpty(CustomerId)) Then

            ' True when the constituent is already an active member, either among this household's
            ' loaded members or in any CUS_HH_MEMBER row. The flag therefore marks a conflict, and
            ' the member is added only when it is False.
            ValidCustomerId = IsMemberActiveForOtherHousehold(CustomerId, SubId)
            InvalidHouseholdMemberIssue.Assert(ValidCustomerId, _
                                                Me, _
                                                String.Format("Constituent '{0}-{1}' is already a member of another household. Cannot add this constituent as a member of this household.", _
                                                                CustomerId, SubId))

            If (Not ValidCustomerId) Then
                NewMember = Me.Members.AddNew()

                NewMember.MasterCustomerId = CustomerId
                NewMember.SubCustomerId = SubId
                ' GetDefaultRole looks at this member and at whether an active head exists, so the
                ' first individual added becomes HEAD_OF_HOUSEHOLD and later ones become
                ' HOUSEHOLD_MEMBER.
                NewMember.HouseholdRoleCode.Code = GetDefaultRole(NewMember)
                If String.Equals(NewMember.HouseholdRoleCodeString, "HOUSEHOLD") Then
                    ' The first HOUSEHOLD-role constituent becomes the household's own customer
                    ' id. Assigning it runs the overridden MasterCustomerId and SubCustomerId
                    ' setters, which validate the id pair.
                    If String.IsNullOrEmpty(Me.MasterCustomerId) Then
                        Me.MasterCustomerId = CustomerId
                        Me.SubCustomerId = SubId
                    ElseIf Me.MasterCustomerId <> CustomerId OrElse Me.SubCustomerId <> SubId Then ' another household constituent already exists
                        'Dont support more then one CUSTOMER_CLASS ='Household' constituent for the household.
                        InvalidHouseholdMemberIssue.Assert(True, _
                                                           Me, _
                                                           "A household may only have one constituent record with a customer class of 'Household'.")
                        ' The rejected member is still new, so RemoveMember only drops it from
                        ' Members instead of inactivating a saved row.
                        RemoveMember(NewMember)
                        Return Nothing
                    End If

                End If

                ' Only an empty name is defaulted, so a name already entered is kept.
                If String.IsNullOrEmpty(Me.HouseholdName) Then
                    GetDefaultHouseholdName(NewMember)
                End If
                ' A missing, invalid or BLANK-type household address is replaced from the new
                ' member's addresses, so a member with a HOME address can upgrade a BLANK one.
                If Me.AddressId <= 0 OrElse Not IsAddressValid OrElse (Not Me.AddressDetail Is Nothing AndAlso String.Equals(Me.AddressDetail.AddressTypeCodeString, "BLANK")) Then
                    FindAddressAddLinkedMemeber(NewMember)
                End If
            End If
        End If
        Return NewMember
    End Function

    ''' <summary>
    ''' Example: the last name Smith gives 'Smith' for the HOUSEHOLD constituent and 'Smith
    ''' Household' for any other member. Nothing changes when the member or its customer record is
    ''' missing.
    ''' </summary>
    Public Overrides Sub GetDefaultHouseholdName(ByVal Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
        If Not Member Is Nothing Then
            If Not Member.CustomerInfo Is Nothing Then
                If String.Equals(Member.HouseholdRoleCodeString, "HOUSEHOLD") Then
                    Me.HouseholdName = Member.CustomerInfo.LastName
                Else
                    Me.HouseholdName = String.Format("{0} Household", Member.CustomerInfo.LastName)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the active member with this id the only active head and demotes every other active
    ''' head to HOUSEHOLD_MEMBER. The id must belong to an active member in Members; nothing changes
    ''' if that member already is the head.
    ''' </summary>
    Public Overrides Sub MakeHeadOfHousehold(ByVal HouseholdMemberId As Long)
        Dim ToBeNewHOH As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Dim OldHOH As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember

        ' Members are read through Object casts, so these property names are resolved late, at run
        ' time.
        ToBeNewHOH = (From Member In Me.Members Where CType(Member, Object).CustomerHouseholdMemberId = HouseholdMemberId AndAlso CType(Member, Object).ActiveFlag = True _
                        Select Member).FirstOrDefault

        If Not String.Equals(ToBeNewHOH.HouseholdRoleCodeString, "HEAD_OF_HOUSEHOLD") Then
            For Each OldHOH In From Member As ICustomerHouseholdMember In Me.Members Where Member.HouseholdRoleCodeString = "HEAD_OF_HOUSEHOLD" AndAlso Member.ActiveFlag = True Select Member
                OldHOH.HouseholdRoleCodeString = "HOUSEHOLD_MEMBER"
            Next
            ToBeNewHOH.HouseholdRoleCodeString = "HEAD_OF_HOUSEHOLD"
        End If
    End Sub

    ''' <summary>
    ''' Looks the member up by id and delegates to the other overload; an unknown id yields Nothing,
    ''' which that overload ignores.
    ''' </summary>
    Public Overrides Sub RemoveMember(ByVal HouseholdMemberId As Long)
        Dim Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Member = CType(Me.Members.FindObject("CustomerHouseholdMemberId", HouseholdMemberId), CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
        Me.RemoveMember(Member)
    End Sub

    ''' <summary>
    ''' Unsaved members are dropped from the collection; saved ones are inactivated and queued for
    ''' address cleanup. The HOUSEHOLD constituent can only be removed once the household is
    ''' DISSOLVED, and removing the last ordinary active member dissolves an ACTIVE household.
    ''' </summary>
    Public Overrides Sub RemoveMember(ByVal Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
        Dim WasAddressOwnerMember As Boolean = False

        If Not Member Is Nothing Then
            InvalidHouseholdMemberIssue.Assert(Not (String.IsNullOrEmpty(OriginalStatusValue) OrElse String.Equals(OriginalStatusValue, "ACTIVE")), _
                                               Me, _
                                               String.Format("Cannot remove a member from a {0} Household.", HouseholdStatusCode.Description))
            ' An unsaved member has no stored row, so taking it out of the collection is enough
            ' and no address cleanup is queued.
            If Member.IsNewObjectFlag Then
                'Remove the member from collection.
                Me.Members.Remove(Member)
            Else
                ' The household's own constituent row must stay while the household is not
                ' dissolved. CannotRemoveHouseholdConstituentIssue is asserted and nothing else
                ' changes.
                If String.Equals(Member.HouseholdRoleCodeString, "HOUSEHOLD") Then
                    If (Not String.Equals(HouseholdStatusCodeString, "DISSOLVED")) Then
                        CannotRemoveHouseholdConstituentIssue.Assert(True, Me)
                        Exit Sub
                    End If
                Else 'regular members
                    ' Removing the member whose address the household uses leaves that address
                    ' without an owner. The flag lets Validate accept this and makes
                    ' UpdateHouseholdAddress clear the address.
                    If String.Equals(Me.HouseholdStatusCodeString, "ACTIVE") AndAlso Not Me.AddressOwnerMember Is Nothing AndAlso _
                       Me.AddressOwnerMember.CustomerHouseholdMemberId = Member.CustomerHouseholdMemberId Then
                        WasAddressOwnerMember = True
                        Me._AddressOwnerMoved = True
                    End If
                End If

                Member.InactivateMember()

                ' The address owner is not queued, so its own address detail is not marked BAD by
                ' GetCommands.
                If Not WasAddressOwnerMember Then
                    AddRemovedMemberId(Member.MasterCustomerId, Member.SubCustomerId)
                End If
            End If

            ' ActiveMembersCount ignores the HOUSEHOLD constituent. For example, removing the only
            ' remaining head from an ACTIVE household leaves a count of 0 and switches the status
            ' to DISSOLVED.
            If Not Member.IsNewObjectFlag AndAlso Me.ActiveMembersCount = 0 AndAlso String.Equals(Me.HouseholdStatusCodeString, "ACTIVE") Then
                Me.HouseholdStatusCode.Code = "DISSOLVED"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs CUS_HH_Create_Communication for a household that has its own constituent id, passing Y
    ''' or N for UPDATE_CONSTITUENT from the argument. Failure messages are joined, one per line,
    ''' into a single StoredProcedureExecutionError on ValidationIssues.
    ''' </summary>
    Public Overrides Sub CreateHouseholdCommunication(ByVal AutoCreatedHouseholdConstituent As Boolean)
        If Not String.IsNullOrWhiteSpace(MasterCustomerId) Then
            Dim sp As IStoredProcedureRequest
            Dim qr As IQueryRequest
            Dim result As IQueryResult
            Dim i As Integer
            Dim strBuilder As Text.StringBuilder
            sp = New StoredProcedureRequest("CUS_HH_Create_Communication")
            With sp.InvocationParameters
                .Add(New StoredProcedureParameterItem("CUS_Household_ID", Me.CustomerHouseholdId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("HH_MASTER_CUSTOMER_ID", Me.MasterCustomerId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("HH_SUB_CUSTOMER_ID", Me.SubCustomerId, ParameterDirection.Input))
                If AutoCreatedHouseholdConstituent Then
                    .Add(New StoredProcedureParameterItem("UPDATE_CONSTITUENT", "Y", ParameterDirection.Input))
                Else
                    .Add(New StoredProcedureParameterItem("UPDATE_CONSTITUENT", "N", ParameterDirection.Input))
                End If
                .Add(New StoredProcedureParameterItem("USERID", [Global].App.Context.UserId, ParameterDirection.Input))
            End With
            qr = New QueryRequest(sp, Nothing)
            result = [Global].App.Execute(qr)
            If Not result.Success Then
                strBuilder = New Text.StringBuilder
                For i = 0 To result.ValidationMessages.Count - 1
                    strBuilder.Append(result.ValidationMessages(i))
                    strBuilder.Append(Environment.NewLine)
                Next
                Me.ValidationIssues.Add(New StoredProcedureExecutionError(Me, "CUS_HH_Create_Communication", strBuilder.ToString))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the address id captured by Validate and always propagates the address to open orders.
    ''' </summary>
    Public Overrides Sub UpdateHouseholdAddress()
        UpdateHouseholdAddress(_OldAddressId, True)
    End Sub

    ''' <summary>
    ''' Runs CUS_HH_Address_Refresh for an ACTIVE household that has an old or current address,
    ''' passing Process_Orders as Y or N. The ids are adjusted first. On success the pending address
    ''' state is cleared so a later call does not repeat the refresh; on failure that state is kept
    ''' and an error is added to ValidationIssues.
    ''' </summary>
    Public Overrides Sub UpdateHouseholdAddress(ByVal OldAddressId As Long, ByVal PropagateAddressToOpenOrders As Boolean)
        Dim sp As IStoredProcedureRequest
        Dim qr As IQueryRequest
        Dim result As IQueryResult
        Dim i As Integer
        Dim strBuilder As Text.StringBuilder
        Dim NewAddressId As Long = Me.AddressId

        If String.Equals(Me.HouseholdStatusCodeString, "ACTIVE") Then
            ' When both ids are 0 there is nothing to propagate and no call is made.
            If Me.AddressId > 0 OrElse OldAddressId > 0 Then
                ' Examples: old 5 and new 5, after the owner left and the address became invalid,
                ' send old 5 and new 0. Old 5 and new 5 otherwise send old 0 and new 5, since
                ' nothing was replaced. Old 5 and new 8 are sent unchanged.
                If Me._AddressOwnerMoved AndAlso OldAddressId = NewAddressId AndAlso Not Me.IsAddressValid Then 'The address owner is removed and the address is no longer Home.
                    NewAddressId = 0
                ElseIf OldAddressId = NewAddressId Then
                    OldAddressId = 0
                End If
                sp = New StoredProcedureRequest("CUS_HH_Address_Refresh")
                With sp.InvocationParameters
                    .Add(New StoredProcedureParameterItem("CUS_Household_ID", Me.CustomerHouseholdId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("Old_Address_ID", OldAddressId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("New_Address_ID", NewAddressId, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("MODOPER", [Global].App.Context.UserId, ParameterDirection.Input))
                    If PropagateAddressToOpenOrders Then
                        .Add(New StoredProcedureParameterItem("Process_Orders", "Y", ParameterDirection.Input))
                    Else
                        .Add(New StoredProcedureParameterItem("Process_Orders", "N", ParameterDirection.Input))
                    End If
                End With
                qr = New QueryRequest(sp, Nothing)
                result = [Global].App.Execute(qr)
                If Not result.Success Then
                    strBuilder = New Text.StringBuilder
                    strBuilder.AppendLine("Error in address propagation for household members: ")
                    For i = 0 To result.ValidationMessages.Count - 1
                        strBuilder.AppendLine(result.ValidationMessages(i))
                    Next
                    Me.ValidationIssues.Add(New StoredProcedureExecutionError(Me, "CUS_HH_Address_Refresh", strBuilder.ToString))
                Else
                    ' Resetting here keeps GetCommands and the next refresh from acting again on
                    ' members and ids already handled.
                    _OldAddressId = 0
                    _AddressOwnerMoved = False
                    Me.AddressLinkingRequired = False
                    _RemovedMemberIds = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the base rules, then the household checks in a fixed order: address validity, any
    ''' answered dissolve confirmation, the AddressLinkingRequired flag, the status date and
    ''' dissolve, the single-head rule, a default address, and finally capture of the stored address
    ''' id for the later refresh.
    ''' </summary>
    Public Overrides Sub Validate()

        MyBase.Validate()

        Dim MultipleHOH As Integer = 0

        ' The condition is true only when no member is being transferred, the address owner has
        ' not left, and the address is not valid. A transfer or a departed owner therefore lets
        ' the household save with an invalid address.
        InvalidHouseholdAddressIssue.Assert(Not (Me.TransferringMember OrElse _AddressOwnerMoved OrElse Me.IsAddressValid), Me, "Invalid household address. Please select a valid home address belonging to one of the active household members.")

        'to check confirm dissolvestauts status if not checked
        If Me.HouseholdStatusCodeString <> Me.OriginalStatusValue Then
            ' A changed status may carry an answered confirmation. Applying it here can revert the
            ' status before the checks below read it.
            ConfirmDissolveStatus()
        End If

        ' Linking is needed for an ACTIVE household with an address when the owner left, the
        ' household is new, AddressId changed, or Members holds at least one unsaved member;
        ' otherwise the flag is cleared.
        If String.Equals(MyBase.HouseholdStatusCodeString, "ACTIVE") AndAlso Me.AddressId > 0 AndAlso _
            (Me._AddressOwnerMoved OrElse Me.IsNewObjectFlag OrElse Me.IsPropertyValueChanged("AddressId") _
             OrElse (Me.Members.IsDirty AndAlso (From o In Me.Members Where CType(o, Object).IsNewObjectFlag = True Select o).FirstOrDefault IsNot Nothing)) Then
            Me.AddressLinkingRequired = True
        Else
            Me.AddressLinkingRequired = False
        End If

        'Check StatusDate after the changes are checked for Household Status Code.
        If Me.ValidationIssues.ErrorCount = 0 AndAlso Me.HouseholdStatusCodeString <> Me.OriginalStatusValue Then
            ' Only an error-free status change stamps the server date. A change to DISSOLVED then
            ' inactivates the members and the constituent through DissolveHousehold.
            Me.HouseholdStatusDate = [Global].App.ServerDateTime.Date
            If String.Equals(Me.HouseholdStatusCodeString, "DISSOLVED") Then
                DissolveHousehold()
            End If
        End If

        If Me.Members.Count > 0 Then
            ' Counts the active heads; MultipleHeadOfHouseholdIssue is asserted with the condition
            ' that there is more than one.
            MultipleHOH = (From o In Me.Members Where CType(o, Object).ActiveFlag = True AndAlso CType(o, Object).HouseholdRoleCodeString = "HEAD_OF_HOUSEHOLD" Select o).Count
        End If

        MultipleHeadOfHouseholdIssue.Assert(MultipleHOH > 1, Me)

        If Me.AddressId = 0 AndAlso Me.Members.Count > 0 Then
            ' With no address yet, the lookup searches by the members' ids. FindAddress returns 0
            ' when nothing is found, so AddressId then stays 0.
            Me.AddressId = Me.FindAddress(False)
        End If

        ' New households have no stored address, so _OldAddressId is left as it is for them. CLng
        ' turns a Nothing original value into 0.
        If Not Me.IsNewObjectFlag Then
            'Before saving, store off the previous address value.
            _OldAddressId = CLng(Me.GetOriginalPropertyValue("AddressId"))
        End If


    End Sub

    ''' <summary>
    ''' Calls CUS_HH_Address_Search with either the household id or the member list from
    ''' GetAllMembersId, and leaves the other argument empty. Returns 0 when there is nothing to
    ''' search by, when the call fails (an error is added to ValidationIssues), when no row comes
    ''' back, or when the value is blank.
    ''' </summary>
    Public Overrides Function FindAddress(ByVal FindByHouseholdId As Boolean) As Long
        Dim AddressId As Long = 0
        Dim memberid As String = String.Empty
        Dim household_id As String = String.Empty
        If FindByHouseholdId Then
            household_id = Me.CustomerHouseholdId
        Else
            memberid = Me.GetAllMembersId()
        End If

        If Not String.IsNullOrWhiteSpace(memberid) OrElse Not String.IsNullOrWhiteSpace(household_id) Then
            Dim i As Integer
            Dim sp As IStoredProcedureRequest
            Dim qr As IQueryRequest
            Dim result As IQueryResult
            Dim strBuilder As Text.StringBuilder
            sp = New StoredProcedureRequest("CUS_HH_Address_Search")
            With sp.InvocationParameters
                .Add(New StoredProcedureParameterItem("CUS_Household_ID", household_id, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("Customer_ID", memberid, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("Address_ID", "", ParameterDirection.Output))
            End With
            qr = New QueryRequest(sp, Nothing)
            result = [Global].App.Execute(qr)
            If Not result.Success Then
                strBuilder = New Text.StringBuilder
                For i = 0 To result.ValidationMessages.Count - 1
                    strBuilder.Append(result.ValidationMessages(i))
                    strBuilder.Append(Environment.NewLine)
                Next
                Me.ValidationIssues.Add(New StoredProcedureExecutionError(Me, "CUS_HH_Address_Search", strBuilder.ToString))
            Else
                ' The id is read from the second column of the first returned row, not from the
                ' Address_ID output parameter.
                If result.DataSet.Tables(0).Rows.Count > 0 Then
                    If Not String.IsNullOrWhiteSpace(result.DataSet.Tables(0).Rows(0).Item(1).ToString) Then
                        AddressId = CLng(result.DataSet.Tables(0).Rows(0).Item(1).ToString)
                    End If
                End If

            End If
        End If
        Return AddressId
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the master|sub ids of active members: the HOUSEHOLD
    ''' constituent first, then the head, then the rest in collection order. Example: constituent
    ''' H|0, head A|0 and member B|1 give 'H|0,A|0,B|1'. If several active members share the
    ''' HOUSEHOLD or head role, only the last one seen is kept. No members, or none active, gives an
    ''' empty string.
    ''' </summary>
    Public Overrides Function GetAllMembersId() As String
        Dim MainOldHOHID As String = String.Empty
        Dim MainHOHID As String = String.Empty
        Dim OtherMembersCustomerList As System.Text.StringBuilder
        Dim HouseholdMember As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Dim AllMembersId As String

        If Me.Members.Count > 0 Then
            OtherMembersCustomerList = New System.Text.StringBuilder

            For Each HouseholdMember In Me.Members
                If HouseholdMember.ActiveFlag Then
                    If String.Equals(HouseholdMember.HouseholdRoleCodeString, "HOUSEHOLD") Then
                        MainOldHOHID = String.Format("{0}{1}{2}", HouseholdMember.MasterCustomerId, "|", HouseholdMember.SubCustomerId)
                    ElseIf String.Equals(HouseholdMember.HouseholdRoleCodeString, "HEAD_OF_HOUSEHOLD") Then
                        MainHOHID = String.Format("{0}{1}{2}", HouseholdMember.MasterCustomerId, "|", HouseholdMember.SubCustomerId)
                    Else
                        OtherMembersCustomerList.AppendFormat("{0},", String.Format("{0}{1}{2}", HouseholdMember.MasterCustomerId, "|", HouseholdMember.SubCustomerId))
                    End If
                End If
            Next
            If Not String.IsNullOrEmpty(MainHOHID) Then
                ' Inserting at 0 in this order puts the head before the others, then the
                ' constituent before the head.
                OtherMembersCustomerList.Insert(0, String.Format("{0},", MainHOHID))
            End If
            If Not String.IsNullOrEmpty(MainOldHOHID) Then
                OtherMembersCustomerList.Insert(0, String.Format("{0},", MainOldHOHID))
            End If
            ' Each entry was written with a trailing comma, so only the last comma has to be
            ' trimmed.
            AllMembersId = OtherMembersCustomerList.ToString.TrimEnd(","c)
        Else
            AllMembersId = String.Empty
        End If

        Return AllMembersId
    End Function

    ''' <summary>
    ''' For an individual head of household, creates a Family relationship on the head's record for
    ''' each member that has both a relationship code and a reciprocal code but no identical Family
    ''' relationship yet, then saves them. The member's reciprocal code becomes the head's
    ''' relationship code, and its relationship code becomes the reciprocal.
    ''' </summary>
    Public Overrides Sub CreateFamilyRelationship()
        Dim Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Dim updated As Boolean

        If Not Me.HeadOfHouseholdCustomer Is Nothing AndAlso String.Equals(HeadOfHouseholdCustomer.RecordType, "I") _
            AndAlso (From o In Me.Members Where Not String.IsNullOrEmpty(CType(o, Object).RelationshipToHOHCode) _
                        Select o).FirstOrDefault IsNot Nothing Then
            For Each Member In Members
                If (Not String.IsNullOrEmpty(Member.RelationshipToHOHCode)) AndAlso Not String.IsNullOrEmpty(Member.ReciprocalCode) _
                    AndAlso (From o In HeadOfHouseholdCustomer.Relationships Where CType(o, Object).RelatedMasterCustomerId = Member.MasterCustomerId _
                             AndAlso CType(o, Object).RelatedSubCustomerId = Member.SubCustomerId _
                             AndAlso CType(o, Object).RelationshipTypeString = "Family" _
                             AndAlso CType(o, Object).RelationshipCodeString = Member.ReciprocalCode _
                             AndAlso CType(o, Object).ReciprocalCodeString = Member.RelationshipToHOHCode Select o).FirstOrDefault Is Nothing Then

                    HeadOfHouseholdCustomer.CreateRelationship(Member.MasterCustomerId, Member.SubCustomerId, "Family", Member.ReciprocalCode, Member.RelationshipToHOHCode, Date.MinValue, False)
                    updated = True
                End If
            Next
            'save the relationship 
            If updated Then
                ' The result of Save decides whether the member codes are cleared. On success
                ' every member's codes are emptied so a later call creates nothing twice; on
                ' failure they stay so the next call can try again.
                updated = ((HeadOfHouseholdCustomer.Relationships).Save)
                'save household_member relationshipto HOH and reciprocal code into empty value.
                If updated Then
                    For Each Member In Members
                        Member.RelationshipToHOHCode = String.Empty
                        Member.ReciprocalCode = String.Empty
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches an ACTIVE household to DISSOLVED. If no validation errors exist, it then removes
    ''' every active member and marks the household constituent INACTIVE. The HOUSEHOLD constituent
    ''' member can be removed here because the status is already DISSOLVED.
    ''' </summary>
    Public Overrides Sub DissolveHousehold()
        Dim i As Integer
        Dim Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember


        If String.Equals(HouseholdStatusCodeString, "ACTIVE") Then
            HouseholdStatusCode.Code = "DISSOLVED"
        End If

        'Inactivate all the active members.
        If String.Equals(HouseholdStatusCodeString, "DISSOLVED") AndAlso Me.ValidationIssues.ErrorCount = 0 Then

            ' Walks backwards because RemoveMember deletes unsaved members from Members, which
            ' would shift the indexes of a forward loop.
            For i = Members.Count - 1 To 0 Step -1

                Member = Members(i)
                If (Member.ActiveFlag) Then
                    RemoveMember(Member)
                End If
            Next

            'Inactivate the household constituent
            If Not Me.HouseholdConstituent Is Nothing Then
                Me.HouseholdConstituent.CustomerStatusCodeString = "INACTIVE"
            End If

        End If
    End Sub

    ''' <summary>
    ''' Puts the household constituent's commands first when it has changes, then the household's
    ''' own. It appends an update marking the removed members' address rows BAD, and clears the
    ''' removed list so a second call does not add that update again.
    ''' </summary>
    Public Overrides Function GetCommands() As CALNENIX.Interfaces.IRequestSet
        Dim ReqSet As CALNENIX.Interfaces.IRequestSet = Nothing

        If Not Me.HouseholdConstituent Is Nothing Then
            If (CType(Me.HouseholdConstituent, IBusinessObject).IsDirty) Then
                ReqSet = CType(Me.HouseholdConstituent, IBusinessObject).GetCommands
                ReqSet.Add(MyBase.GetCommands())
            Else
                ReqSet = MyBase.GetCommands()
            End If
        Else
            ReqSet = MyBase.GetCommands()
        End If

        If _RemovedMemberIds IsNot Nothing Then
            AddRequestToMakeAddressBadForRemovedMembers(ReqSet)
        End If
        _RemovedMemberIds = Nothing
        Return ReqSet
    End Function
#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Assigning the id validates the master and sub id pair. When the household constituent record
    ''' is of class HOUSEHOLD, it asserts InvalidHouseholdConstituentIssue with the negated check
    ''' and adds that constituent as a member if it is not already in Members.
    ''' </summary>
    Public Overrides Property MasterCustomerId() As String
        Get
            Return MyBase.MasterCustomerId
        End Get
        Set(ByVal value As String)
            MyBase.MasterCustomerId = value
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
            If Not Me.HouseholdConstituent Is Nothing Then
                Dim IsHouseholdConstituent As Boolean = String.Equals(Me.HouseholdConstituent.CustomerClassCodeString, "HOUSEHOLD")
                InvalidHouseholdConstituentIssue.Assert(Not IsHouseholdConstituent, Me)
                If IsHouseholdConstituent Then
                    Me.AddHouseholdConstituentMember()
                End If
            End If
        End Set
    End Property

    Public Overrides Property SubCustomerId() As Integer
        Get
            Return MyBase.SubCustomerId
        End Get
        Set(ByVal value As Integer)
            MyBase.SubCustomerId = value
            ' The checks run only once a positive sub id is set.
            If MyBase.SubCustomerId > 0 Then
                CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True)
                If Not Me.HouseholdConstituent Is Nothing Then
                    Dim IsHouseholdConstituent As Boolean = String.Equals(Me.HouseholdConstituent.CustomerClassCodeString, "HOUSEHOLD")
                    InvalidHouseholdConstituentIssue.Assert(Not IsHouseholdConstituent, Me)
                    If IsHouseholdConstituent Then
                        Me.AddHouseholdConstituentMember()
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Besides storing the code, asserts DissolveHouseholdConfirmationIssue when a saved household
    ''' is set to DISSOLVED and applies any answer already given. It refreshes the required flags
    ''' but leaves the status's own read-only flag as it is.
    ''' </summary>
    Public Overrides Property HouseholdStatusCode() As Core.ICode
        Get
            Return MyBase.HouseholdStatusCode
        End Get
        Set(ByVal value As Core.ICode)
            MyBase.HouseholdStatusCode = value
            'this code will now live on the client, so you can set it as a user value as well as a code value 
            'it will be validated upon save but will only run on the client.
            DissolveHouseholdConfirmationIssue.Assert((Not IsNewObjectFlag AndAlso String.Equals(MyBase.HouseholdStatusCodeString, "DISSOLVED")), Me)
            ConfirmDissolveStatus()
            'bug#: 0002629; Disable the AddressId and MasterCustomerId when the status is DISSOLVED.
            SetReadOnly(True)
        End Set
    End Property

    ''' <summary>
    ''' A household that is not ACTIVE always counts as valid. An ACTIVE one needs a positive
    ''' AddressId, a loaded Address, and an AddressDetail (found only among the active owner's HOME
    ''' or BLANK details) whose status is GOOD.
    ''' </summary>
    Public Overrides ReadOnly Property IsAddressValid() As Boolean
        Get
            Dim ValidAddress As Boolean = False
            'If address exists, it must be Home
            'no address we need to enter a new one
            'invalid address selected is not acceptable
            If String.Equals(Me.HouseholdStatusCodeString, "ACTIVE") Then
                If Me.AddressId > 0 AndAlso Not Me.Address Is Nothing AndAlso Not Me.AddressDetail Is Nothing Then
                    ValidAddress = (String.Equals(Me.AddressDetail.AddressStatusCodeString, "GOOD") AndAlso (String.Equals(Me.AddressDetail.AddressTypeCodeString, "HOME") OrElse String.Equals(Me.AddressDetail.AddressTypeCodeString, "BLANK")))
                End If
            Else
                ValidAddress = True
            End If
            Return ValidAddress
        End Get
    End Property


    ''' <summary>
    ''' Stricter than IsAddressValid: the detail must exist and be of type HOME. BLANK addresses,
    ''' and non-ACTIVE households without a detail, return False.
    ''' </summary>
    Public Overrides ReadOnly Property IsValidHomeAddress() As Boolean
        Get
            If Not Me.IsAddressValid OrElse Me.AddressDetail Is Nothing OrElse Not String.Equals(Me.AddressDetail.AddressTypeCodeString, "HOME") Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Fills the household's non-donation orders (DonationFlag N) dated from DateFrom to DateTo,
    ''' both ends included, into an editable collection.
    ''' </summary>
    Public Overrides Function GetHouseHoldOrderHistory(ByVal DateFrom As Date, ByVal DateTo As Date) As API.OrderInfo.IOrderHouseholdHistoryViewList
        Dim OrderHouseholdHistoryViewList As API.OrderInfo.IOrderHouseholdHistoryViewList = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderHouseholdHistoryViewList"), API.OrderInfo.IOrderHouseholdHistoryViewList)
        With OrderHouseholdHistoryViewList
            .Filter.Add("CustomerHouseHoldId", QueryOperatorEnum.Equal, Me.CustomerHouseholdId)
            .Filter.Add("DonationFlag", QueryOperatorEnum.Equal, "N")
            .Filter.Add("OrderDate", QueryOperatorEnum.GreaterThanOrequal, DateFrom)
            .Filter.Add("OrderDate", QueryOperatorEnum.LessThanOrEqual, DateTo)
            .Fill()
        End With
        Return OrderHouseholdHistoryViewList
    End Function

    ''' <summary>
    ''' Fills the household's donation orders in the date range, both ends included, into a
    ''' read-only collection, and sets the display totals on this object. LineStatus is applied only
    ''' when it is A or P in either case and is otherwise ignored; an empty Subsystem or ProductType
    ''' adds no filter.
    ''' </summary>
    Public Overrides Function GetHouseHoldOrderHistory(ByVal DateFrom As Date, ByVal DateTo As Date, ByVal LineStatus As String, ByVal Subsystem As String, ByVal ProductType As String) As API.OrderInfo.IOrderHouseholdHistoryViewList
        Dim OrderHouseholdHistoryViewList As API.OrderInfo.IOrderHouseholdHistoryViewList = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderHouseholdHistoryViewList"), API.OrderInfo.IOrderHouseholdHistoryViewList)
        With OrderHouseholdHistoryViewList
            .Filter.Add("CustomerHouseHoldId", QueryOperatorEnum.Equal, Me.CustomerHouseholdId)
            .Filter.Add("DonationFlag", QueryOperatorEnum.Equal, "Y")
            .Filter.Add("OrderDate", QueryOperatorEnum.GreaterThanOrequal, DateFrom)
            .Filter.Add("OrderDate", QueryOperatorEnum.LessThanOrEqual, DateTo)
            If String.Equals(LineStatus, "A", StringComparison.CurrentCultureIgnoreCase) OrElse _
                String.Equals(LineStatus, "P", StringComparison.CurrentCultureIgnoreCase) Then
                .Filter.Add("LineStatusCode", QueryOperatorEnum.Equal, LineStatus)
            End If

            If Not String.IsNullOrEmpty(Subsystem) Then
                .Filter.Add("Subsystem", QueryOperatorEnum.Equal, Subsystem)
            End If

            If Not String.IsNullOrEmpty(ProductType) Then
                .Filter.Add("ProductTypeCode", QueryOperatorEnum.Equal, ProductType)
            End If
            .Fill()
        End With

        ' The totals are reset first, so an empty result leaves them all at 0 rather than at the
        ' values from an earlier query.
        Me.TotalAmountForOrderHistoryRecords = New Decimal(0)
        Me.TotalBalanceForOrderHistoryRecords = New Decimal(0)

        Me.TotalNonPledgeAmountForOrderHistoryRecords = New Decimal(0)
        Me.TotalPledgeAmountForOrderHistoryRecords = New Decimal(0)
        Me.TotalBalancePlusTotalDeferredForOrderHistoryRecords = New Decimal(0)
        Me.TotalDeferredPledgeAmountForOrderHistoryRecords = New Decimal(0)

        If OrderHouseholdHistoryViewList.Count > 0 Then
            Me.TotalAmountForOrderHistoryRecords = CDec(OrderHouseholdHistoryViewList.Dataset.Tables(0).Compute("SUM(Actual_Total_Amount)", ""))
            Me.TotalBalanceForOrderHistoryRecords = CDec(OrderHouseholdHistoryViewList.Dataset.Tables(0).Compute("SUM(Open_Balance)", ""))


            'these are just for donation product types (display only)
            If OrderHouseholdHistoryViewList.Dataset.Tables(0).Select("Product_Type_Code <> 'PLEDGE'").Length > 0 Then
                ' Each filtered sum is guarded by a row check because Compute returns DBNull when
                ' no row matches, and CDec cannot convert DBNull.
                Me.TotalNonPledgeAmountForOrderHistoryRecords = CDec(OrderHouseholdHistoryViewList.Dataset.Tables(0).Compute("Sum(Actual_Total_Amount)", "Product_Type_Code <> 'PLEDGE'"))
            End If

            If OrderHouseholdHistoryViewList.Dataset.Tables(0).Select("Product_Type_Code = 'PLEDGE'").Length > 0 Then
                Me.TotalPledgeAmountForOrderHistoryRecords = CDec(OrderHouseholdHistoryViewList.Dataset.Tables(0).Compute("SUM(Actual_Total_Amount)", "Product_Type_Code = 'PLEDGE'"))
            End If
            ' BAL_LESS_DEF_RCPT is summed over every row, whether or not the product is a pledge.
            Me.TotalDeferredPledgeAmountForOrderHistoryRecords = CDec(OrderHouseholdHistoryViewList.Dataset.Tables(0).Compute("SUM(BAL_LESS_DEF_RCPT)", ""))
            ' Example: an open balance of 100 and a BAL_LESS_DEF_RCPT sum of 40 give 140.
            Me.TotalBalancePlusTotalDeferredForOrderHistoryRecords = Me.TotalBalanceForOrderHistoryRecords + Me.TotalDeferredPledgeAmountForOrderHistoryRecords

        End If
        Return OrderHouseholdHistoryViewList
    End Function

#Region "Related Objects"

    ''' <summary>
    ''' Finds the owner's address detail for the household AddressId and accepts only HOME or BLANK
    ''' types; returns Nothing when there is no active owner.
    ''' </summary>
    Public Overrides ReadOnly Property AddressDetail() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
        Get
            If Not Me.AddressOwnerCustomer Is Nothing Then
                Return (From o In Me.AddressOwnerCustomer.AddressDetails Where DirectCast(o, Object).CustomerAddressId = AddressId AndAlso (DirectCast(o, Object).AddressTypeCodeString = "HOME" OrElse DirectCast(o, Object).AddressTypeCodeString = "BLANK") Select o).FirstOrDefault
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The active member whose customer ids match those on the household Address. Returns Nothing
    ''' when AddressId is not positive, the Address is missing, or its owner is not an active
    ''' member.
    ''' </summary>
    Public Overrides ReadOnly Property AddressOwnerMember() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Get
            Dim AddressOwner As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember = Nothing
            If Me.AddressId > 0 AndAlso Not Me.Address Is Nothing Then
                AddressOwner = (From Member In Me.Members Where DirectCast(Member, Object).MasterCustomerId = Me.Address.MasterCustomerId AndAlso DirectCast(Member, Object).SubCustomerId = Me.Address.SubCustomerId AndAlso DirectCast(Member, Object).ActiveFlag = True Select Member).FirstOrDefault()
            End If
            Return AddressOwner
        End Get

    End Property

    Public Overrides ReadOnly Property AddressOwnerCustomer() As CALNENIX.API.CustomerInfo.ICustomer
        Get
            If Not Me.AddressOwnerMember Is Nothing Then
                Return Me.AddressOwnerMember.CustomerInfo
            End If
            Return Nothing
        End Get
    End Property


    Public Overrides ReadOnly Property HeadOfHouseholdCustomer() As CALNENIX.API.CustomerInfo.ICustomer
        Get
            If Not Me.HeadOfHousehold Is Nothing Then
                Return Me.HeadOfHousehold.CustomerInfo
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' The count of active household members.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ActiveMembersCount() As Integer
        Get
            If Me.Members.Count > 0 Then
                ' The HOUSEHOLD constituent is excluded, so a household whose only active member
                ' is its own constituent counts 0.
                Return (From o In Me.Members Where DirectCast(o, Object).ActiveFlag = True AndAlso DirectCast(o, Object).HouseholdRoleCodeString <> "HOUSEHOLD" Select o).Count
            End If
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property HeaderResourcesPath() As String
        Get
            ' Resolves to the HTMLPages folder under the application's base directory.
            Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HTMLPages")
        End Get
    End Property

    ''' <summary>
    ''' Uses the household address when one is set, otherwise the constituent's primary address
    ''' label, and turns line breaks into &lt;BR&gt;. Environment.NewLine is replaced first, then
    ''' CRLF, then a lone CR, so 'A' CRLF 'B' becomes 'A&lt;BR&gt;B', while a lone LF stays. Returns
    ''' empty when neither source exists.
    ''' </summary>
    Public Overrides ReadOnly Property AddressLabelWithHTMLLineBrakes As String
        Get
            Dim strBuild As String = String.Empty
            If Me.AddressId > 0 AndAlso Not Me.Address Is Nothing Then
                strBuild = Me.Address.FormattedAddress
            ElseIf Not Me.HouseholdConstituent Is Nothing Then
                strBuild = Me.HouseholdConstituent.PrimaryAddress.AddressLabelWithoutAddressTypeCode
            End If
            Return strBuild.Replace(Environment.NewLine, "<BR>").Replace(vbCrLf, "<BR>").Replace(vbCr, "<BR>")
        End Get
    End Property


    Public Overrides ReadOnly Property HomePhoneRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication

        Get
            Dim HomePhoneRec As CALNENIX.API.CustomerInfo.ICustomerCommunication = Nothing
            If Not Me.HouseholdConstituent Is Nothing Then
                ' Order By PrimaryFlag Descending puts True before False, so the primary home
                ' phone is chosen when there is one.
                HomePhoneRec = (From o In Me.HouseholdConstituent.Communications Where DirectCast(o, Object).CommTypeCodeString = "PHONE" AndAlso DirectCast(o, Object).CommLocationCodeString = "HOME" Order By DirectCast(o, Object).PrimaryFlag Descending Select o).FirstOrDefault
            End If
            Return HomePhoneRec
        End Get
    End Property

    Public Overrides ReadOnly Property EmailAddressRecord() As CALNENIX.API.CustomerInfo.ICustomerCommunication
        Get
            Dim EmailAddressRec As CALNENIX.API.CustomerInfo.ICustomerCommunication = Nothing
            If Not Me.HouseholdConstituent Is Nothing Then
                ' Same rule as the home phone: the primary HOME EMAIL entry is preferred.
                EmailAddressRec = (From o In Me.HouseholdConstituent.Communications Where DirectCast(o, Object).CommTypeCodeString = "EMAIL" AndAlso DirectCast(o, Object).CommLocationCodeString = "HOME" Order By DirectCast(o, Object).PrimaryFlag Descending Select o).FirstOrDefault
            End If
            Return EmailAddressRec
        End Get
    End Property

    Public Overrides ReadOnly Property HeadOfHousehold() As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Get

            Dim HOH As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember = Nothing
            ' Returns the first active member with the head role, or Nothing when there is none.
            HOH = (From Member In Me.Members Where DirectCast(Member, Object).HouseholdRoleCodeString = "HEAD_OF_HOUSEHOLD" AndAlso DirectCast(Member, Object).ActiveFlag = True Select Member).FirstOrDefault
            Return HOH
        End Get
    End Property

    ''' <summary>
    ''' Counts CUS_RELATIONSHIP rows joined on customer ids to this household's active CUS_HH_MEMBER
    ''' rows, where the begin date is today or earlier and the end date is empty or today or later.
    ''' Returns 0 when the query fails or returns nothing.
    ''' </summary>
    Public Overrides ReadOnly Property RelationshipCount() As Integer
        Get
            Dim RelCount As Integer = 0
            Dim Request As ISelectRequest = New SelectRequest("CUS_RELATIONSHIP")
            Dim Result As IQueryResult
            Dim tj As CALNENIX.SqlObjects.TableJoin
            tj = New CALNENIX.SqlObjects.TableJoin("CUS_REL_HH", "CUS_RELATIONSHIP", "CUS_HH_MEMBER")
            tj.ColumnJoins.Add("MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID")
            tj.ColumnJoins.Add("SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID")

            With Request
                .Tables.Add("CUS_RELATIONSHIP")
                .Tables.Add("CUS_HH_MEMBER")
                .TableJoins.Add(tj)
                ' The count aggregate makes the result a single row whose first column holds the
                ' total.
                .Tables("CUS_RELATIONSHIP").AggregateExpressions.Add(New AggregrateCountExpression("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID"))

                .Parameters.Add(New ParameterItem("CUS_HH_MEMBER", "CUS_Household_ID", "CUS_Household_ID", CustomerHouseholdId, ParameterDirection.Input))
                .Parameters.Add(New ParameterItem("CUS_HH_MEMBER", "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input))
                .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "BEGIN_DATE", "BEGIN_DATE", Functions.InvariantDateFormat([Global].App.ServerDateTime.Date), ParameterDirection.Input, QueryOperatorType.LessThanOrEqual))
                .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE1", "NULL", ParameterDirection.Input, QueryOperatorType.Is))
                .Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE2", Functions.InvariantDateFormat([Global].App.ServerDateTime.Date), ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqual))
                ' The parenthesis and OR flags group the two END_DATE parameters as (END_DATE IS
                ' NULL OR END_DATE >= today), while the other parameters stay joined by AND.
                CType(.Parameters("END_DATE1"), ParameterItem).ParentheseOpen = True
                CType(.Parameters("END_DATE2"), ParameterItem).ConjunctionType = ConjunctionType.OR
                CType(.Parameters("END_DATE2"), ParameterItem).ParentheseClose = True
            End With
            Result = [Global].App.Execute(Request)
            If Result.Success Then
                If Not Result.DataSet Is Nothing AndAlso Result.DataSet.Tables.Count > 0 AndAlso Result.DataSet.Tables(0).Rows.Count > 0 Then
                    RelCount = CInt(Result.DataSet.Tables(0).Rows(0).Item(0))
                End If
            End If
            Return RelCount
        End Get
    End Property
#End Region
#End Region

#Region "Advanced Constituent Data"

    ''' <summary>
    ''' True when a rate structure of the current organization and unit that gives member prices or
    ''' allows member products is among the rate structures dbo.GetCusRateStructure returns for an
    ''' active member of this household. False when nothing matches or the query fails.
    ''' </summary>
    Public Overrides ReadOnly Property QualifiesForMemberBenefit As Boolean
        Get
            Dim ds As DataSet
            Dim selectRequest As SimpleRequest
            Dim _query As System.Text.StringBuilder = New System.Text.StringBuilder()
            With _query

                .Append("Select 1 FROM RATE_STRUCTURE WHERE (MEMBER_PRICE_FLAG = 'Y' OR CAN_PURCHASE_MEMBER_PRODUCTS_FLAG = 'Y') AND ORG_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgId))
                .Append(" AND ORG_UNIT_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId))

                .Append(" AND RATE_STRUCTURE IN (SELECT RATE_STRUCTURE FROM CUS_HH_MEMBER CROSS APPLY dbo.GetCusRateStructure( ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgId))
                .Append(", ")
                .Append(CALNENIX.Common.Functions.QuoteString(Me.BusinessContext.OrgUnitId))
                .Append(", 'BILL, SHIP', CUS_HH_MEMBER.MASTER_CUSTOMER_ID, CUS_HH_MEMBER.SUB_CUSTOMER_ID,  GETDATE(), NULL,NULL) ")

                .Append("WHERE CUS_HH_MEMBER.ACTIVE_FLAG = 'Y' AND CUS_HH_MEMBER.CUS_HOUSEHOLD_ID = ")
                .Append(Functions.QuoteString(Me.CustomerHouseholdId))
                .Append(")")
            End With

            selectRequest = New SimpleRequest("RateStructure", _query.ToString, Nothing)
            ds = ReturnDataTableQuery(selectRequest)

            If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0 Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Built once from Members on the first read and then returned unchanged, so members added or
    ''' inactivated later do not appear in it.
    ''' </summary>
    Public Overrides ReadOnly Property ActiveMembers As API.CustomerInfo.ICustomerHouseholdMembers
        Get
            If _ActiveMembers Is Nothing Then
                _ActiveMembers = CType(GetCollectionReadOnly(NamespaceEnum.CustomerInfo, "CustomerHouseholdMembers"), CALNENIX.API.CustomerInfo.ICustomerHouseholdMembers)
                For Each member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember In Me.Members
                    If member.ActiveFlag Then
                        _ActiveMembers.Add(member)
                    End If
                Next
            End If
            Return _ActiveMembers
        End Get
    End Property

    ''' <summary>
    ''' Classifies the active members' combined giving against the largest configured major donor
    ''' threshold, using 1000000 where none is set. Example with a threshold of 1000: a current sum
    ''' of 0 and a total of 500 give PAST_DONOR, a current sum of 2000 gives MAJOR_DONOR, and 300
    ''' gives DONOR. With no matching rows the sums are NULL and the result is PROSPECT; a failed
    ''' query returns an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property DonorGivingClass As String
        Get
            Dim ds As DataSet
            Dim selectRequest As SimpleRequest
            Dim _query As System.Text.StringBuilder = New System.Text.StringBuilder()
            Dim wgc As String = String.Empty
            With _query

                .Append(" SELECT  CASE ")
                .Append(" WHEN SUM(ISNULL(CURRENT_DONATION_AMOUNT,0)) = 0 AND SUM(ISNULL(TOTAL_DONATION_AMOUNT,0)) > 0 AND SUM(ISNULL(TOTAL_DONATION_AMOUNT,0)) >= MAX(IsNull(MAJOR_DONOR_THRESHOLD_AMOUNT, 1000000))  THEN 'PAST_MAJOR_DONOR' ")
                .Append(" WHEN SUM(ISNULL(CURRENT_DONATION_AMOUNT,0)) = 0 AND SUM(ISNULL(TOTAL_DONATION_AMOUNT,0)) > 0 AND SUM(ISNULL(TOTAL_DONATION_AMOUNT,0)) < MAX(IsNull(MAJOR_DONOR_THRESHOLD_AMOUNT, 1000000))  THEN 'PAST_DONOR' ")
                .Append(" WHEN SUM(ISNULL(CURRENT_DONATION_AMOUNT,0)) > 0 AND SUM(ISNULL(CURRENT_DONATION_AMOUNT,0)) >= MAX(IsNull(MAJOR_DONOR_THRESHOLD_AMOUNT, 1000000))  THEN 'MAJOR_DONOR' ")
                .Append(" WHEN SUM(ISNULL(CURRENT_DONATION_AMOUNT,0)) > 0 AND SUM(ISNULL(CURRENT_DONATION_AMOUNT,0)) < MAX(IsNull(MAJOR_DONOR_THRESHOLD_AMOUNT, 1000000))  THEN 'DONOR' ")
                .Append(" ELSE 'PROSPECT'   END AS 'DONOR_GIVING_CLASS_CODE'  ")
                .Append(" FROM FND_CUSTOMER (NOLOCK) AS FC  ")
                .Append(" INNER JOIN APP_ORG_UNIT (NOLOCK) AS AOU ON FC.ORG_ID = AOU.ORG_ID AND FC.ORG_UNIT_ID = AOU.ORG_UNIT_ID    ")
                .Append(" INNER JOIN CUS_HH_MEMBER (NOLOCK) CHM ON FC.MASTER_CUSTOMER_ID = CHM.MASTER_CUSTOMER_ID AND FC.SUB_CUSTOMER_ID = CHM.SUB_CUSTOMER_ID   ")
                .Append(" WHERE FC.ORG_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgId))
                .Append(" AND FC.ORG_UNIT_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId))
                .Append("AND CHM.ACTIVE_FLAG = 'Y' AND CHM.CUS_HOUSEHOLD_ID =")
                .Append(Functions.QuoteString(Me.CustomerHouseholdId))
            End With

            selectRequest = New SimpleRequest("DonorClassCode", _query.ToString, Nothing)
            ds = ReturnDataTableQuery(selectRequest)

            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0)("DONOR_GIVING_CLASS_CODE") IsNot DBNull.Value Then
                wgc = CStr(ds.Tables(0).Rows(0)("DONOR_GIVING_CLASS_CODE"))
            End If
            Return wgc
        End Get
    End Property

    ''' <summary>
    ''' True when at least one active member has an ACTIVE volunteer record in the current
    ''' organization and unit; False when there is none or the query fails.
    ''' </summary>
    Public Overrides ReadOnly Property HasAnActiveVolunteer As Boolean
        Get
            Dim ds As DataSet
            Dim selectRequest As SimpleRequest
            Dim _query As System.Text.StringBuilder = New System.Text.StringBuilder()
            With _query

                .Append(" SELECT TOP 1  CUS_VOLUNTEER.MASTER_CUSTOMER_ID FROM" & vbTab & "CUS_VOLUNTEER INNER JOIN CUS_HH_MEMBER ")
                .Append(" ON CUS_VOLUNTEER.MASTER_CUSTOMER_ID = CUS_HH_MEMBER.MASTER_CUSTOMER_ID AND CUS_VOLUNTEER.SUB_CUSTOMER_ID = CUS_HH_MEMBER.SUB_CUSTOMER_ID ")
                .Append(" WHERE" & vbTab & "CUS_VOLUNTEER.ORG_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgId))
                .Append(" AND CUS_VOLUNTEER.ORG_UNIT_ID = ")
                .Append(Functions.QuoteString(Me.BusinessContext.OrgUnitId))

                .Append(" AND CUS_VOLUNTEER.VOLUNTEER_STATUS_CODE = 'ACTIVE' AND CUS_HH_MEMBER.ACTIVE_FLAG = 'Y' AND CUS_HH_MEMBER.CUS_HOUSEHOLD_ID = ")
                .Append(Functions.QuoteString(Me.CustomerHouseholdId))
            End With

            selectRequest = New SimpleRequest("Volunteer", _query.ToString, Nothing)
            ds = ReturnDataTableQuery(selectRequest)

            If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0 Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' True when an active member has an ACTIVE committee participation that has begun and either
    ''' has no end date or ends today or later. The DATEADD/DATEDIFF pair cuts GETDATE() to
    ''' midnight, so a participation ending today still counts. Not limited by organization.
    ''' </summary>
    Public Overrides ReadOnly Property HasAnActiveCommitteeMember As Boolean
        Get
            Dim ds As DataSet
            Dim selectRequest As SimpleRequest
            Dim _query As System.Text.StringBuilder = New System.Text.StringBuilder()
            With _query
                .Append(" SELECT TOP 1 COM_COMMITTEE_MEMBER.MEMBER_MAST_CUST FROM" & vbTab & "COM_COMMITTEE_MEMBER INNER JOIN CUS_HH_MEMBER ")
                .Append(" ON COM_COMMITTEE_MEMBER.MEMBER_MAST_CUST = CUS_HH_MEMBER.MASTER_CUSTOMER_ID AND COM_COMMITTEE_MEMBER.MEMBER_SUB_CUST = CUS_HH_MEMBER.SUB_CUSTOMER_ID ")
                .Append(" WHERE" & vbTab & "COM_COMMITTEE_MEMBER.PARTICIPATION_STATUS_CODE = 'ACTIVE' AND CUS_HH_MEMBER.ACTIVE_FLAG = 'Y' ")
                .Append(" AND COM_COMMITTEE_MEMBER.BEGIN_DATE <= GETDATE() AND (COM_COMMITTEE_MEMBER.END_DATE IS NULL OR COM_COMMITTEE_MEMBER.END_DATE >= DATEADD(DAY,(0),DATEDIFF(DAY,(0),GETDATE()))) ")
                .Append(" AND CUS_HH_MEMBER.CUS_HOUSEHOLD_ID = ")
                .Append(Functions.QuoteString(Me.CustomerHouseholdId))
            End With

            selectRequest = New SimpleRequest("CommitteeMember", _query.ToString, Nothing)
            ds = ReturnDataTableQuery(selectRequest)

            If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0 Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' True when an active member has a NATIONAL involvement row flagged primary at both group and
    ''' detail level, with fulfill status A and a cycle end no earlier than now.
    ''' </summary>
    Public Overrides ReadOnly Property HasAnActiveMember As Boolean
        Get
            Dim ds As DataSet
            Dim selectRequest As SimpleRequest
            Dim _query As System.Text.StringBuilder = New System.Text.StringBuilder()
            With _query
                .Append(" SELECT TOP 1 CUS_INVOLVEMENT_INFO.MASTER_CUSTOMER_ID FROM CUS_INVOLVEMENT_INFO ")
                .Append(" INNER JOIN CUS_HH_MEMBER ON CUS_INVOLVEMENT_INFO.MASTER_CUSTOMER_ID = CUS_HH_MEMBER.MASTER_CUSTOMER_ID AND CUS_INVOLVEMENT_INFO.SUB_CUSTOMER_ID = CUS_HH_MEMBER.SUB_CUSTOMER_ID AND CUS_HH_MEMBER.ACTIVE_FLAG = 'Y' ")
                .Append(" WHERE CUS_INVOLVEMENT_INFO.RECORD_TYPE_CODE = 'NATIONAL' AND CUS_INVOLVEMENT_INFO.GROUP_PRIMARY_FLAG = 'Y' ")
                .Append(" AND CUS_INVOLVEMENT_INFO.GROUP_DETAIL_PRIMARY_FLAG = 'Y' AND CYCLE_END_DATE >= GETDATE() AND FULFILL_STATUS_CODE = 'A' ")
                .Append(" AND CUS_HH_MEMBER.CUS_HOUSEHOLD_ID = ")
                .Append(Functions.QuoteString(Me.CustomerHouseholdId))
            End With

            selectRequest = New SimpleRequest("Member", _query.ToString, Nothing)
            ds = ReturnDataTableQuery(selectRequest)

            If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0 Then
                Return False
            End If

            Return True
        End Get
    End Property

#End Region

#Region "Private and Friend Properties"
    ''' <summary>
    ''' The stored status before any edits, as a string. Empty for a new household or when no
    ''' original value is held.
    ''' </summary>
    Private ReadOnly Property OriginalStatusValue() As String
        Get
            If Not Me.IsNewObjectFlag AndAlso Not GetOriginalPropertyValue("HouseholdStatusCode") Is Nothing Then
                Return GetOriginalPropertyValue("HouseholdStatusCode").ToString
            Else
                Return String.Empty
            End If
        End Get
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Sets the household address from the member's GOOD HOME address, or else from its GOOD BLANK
    ''' one. When that HOME address belongs to another constituent, that constituent is added as a
    ''' member too, unless it is already active in a household, in which case the address is left
    ''' unset.
    ''' </summary>
    Private Sub FindAddressAddLinkedMemeber(ByVal Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember)
        If Not Member.CustomerInfo Is Nothing Then
            Dim AddressDetail As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
            Dim BusObjectCollFilter As System.Collections.Specialized.ListDictionary
            'First check for a "Home" and "Good" Address
            BusObjectCollFilter = New System.Collections.Specialized.ListDictionary
            BusObjectCollFilter.Add("AddressTypeCode", "HOME")
            BusObjectCollFilter.Add("AddressStatusCode", "GOOD")
            AddressDetail = CType(Member.CustomerInfo.AddressDetails.FindObject(BusObjectCollFilter), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
            If Not AddressDetail Is Nothing Then
                If AddressDetail.Address.MasterCustomerId <> Member.MasterCustomerId OrElse AddressDetail.Address.SubCustomerId <> Member.SubCustomerId Then
                    'not address member so let's add the address member who has the address
                    If Not IsMemberActiveForOtherHousehold(AddressDetail.Address.MasterCustomerId, AddressDetail.Address.SubCustomerId) Then
                        ' AddressId is set before the nested AddMember, so that call's address
                        ' check sees the new id.
                        Me.AddressId = AddressDetail.CustomerAddressId
                        Me.AddMember(AddressDetail.Address.MasterCustomerId, AddressDetail.Address.SubCustomerId)
                    End If
                Else
                    Me.AddressId = AddressDetail.CustomerAddressId
                End If
            Else
                'find Blank address type
                BusObjectCollFilter = New System.Collections.Specialized.ListDictionary
                BusObjectCollFilter.Add("AddressTypeCode", "BLANK")
                BusObjectCollFilter.Add("AddressStatusCode", "GOOD")
                AddressDetail = CType(Member.CustomerInfo.AddressDetails.FindObject(BusObjectCollFilter), CALNENIX.API.CustomerInfo.ICustomerAddressDetail)
                If Not AddressDetail Is Nothing Then
                    Me.AddressId = AddressDetail.CustomerAddressId
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' HOUSEHOLD class wins. Otherwise an individual (record type I) becomes head only while no
    ''' active head exists; everyone else, including members without a loaded customer record, is
    ''' HOUSEHOLD_MEMBER.
    ''' </summary>
    Private Function GetDefaultRole(ByVal Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember) As String
        If Not Member.CustomerInfo Is Nothing AndAlso String.Equals(Member.CustomerInfo.CustomerClassCodeString, "HOUSEHOLD") Then
            Return "HOUSEHOLD"
        ElseIf Not Member.CustomerInfo Is Nothing AndAlso String.Equals(Member.CustomerInfo.RecordType, "I") AndAlso Me.HeadOfHousehold Is Nothing Then
            Return "HEAD_OF_HOUSEHOLD"
        Else
            Return "HOUSEHOLD_MEMBER"
        End If
    End Function

    ''' <summary>
    ''' Runs a raw select and unpacks the result. Any exception becomes a SQLValidationIssue and
    ''' Nothing is returned, which the callers treat as no rows.
    ''' </summary>
    Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
        Dim ResultSet As IResultSet = Nothing
        Dim ds As DataSet = Nothing
        Try
            ResultSet = [Global].App.GetData(pSelectRequest)
            ds = ResultSet.Unpack()
        Catch ex As Exception
            Me.ValidationIssues.Add(New SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))
        Finally
            If Not pSelectRequest Is Nothing Then
                pSelectRequest = Nothing
            End If
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' Checks the loaded members first, then CUS_HH_MEMBER for an active row. A True result covers
    ''' this household too, not only other ones.
    ''' </summary>
    Private Function IsMemberActiveForOtherHousehold(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
        Dim Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        Dim hshtParams As System.Collections.Hashtable
        Dim hshtRetCols As System.Collections.Hashtable
        Const HouseholdMemberTable As String = "CUS_HH_MEMBER"
        Const MasterCustomerIdCol As String = "MASTER_CUSTOMER_ID"
        Const SubCustomerIdCol As String = "SUB_CUSTOMER_ID"
        Const ActiveFlagCol As String = "ACTIVE_FLAG"

        Member = (From o In Me.Members Where DirectCast(o, Object).ActiveFlag = True AndAlso DirectCast(o, Object).MasterCustomerId = MasterCustomerId AndAlso DirectCast(o, Object).SubCustomerId = SubCustomerId).FirstOrDefault
        If Not Member Is Nothing Then
            Return True
        End If

        hshtParams = New System.Collections.Hashtable
        hshtRetCols = Nothing
        'Check other members in the database
        hshtParams.Add(MasterCustomerIdCol, MasterCustomerId)
        hshtParams.Add(SubCustomerIdCol, SubCustomerId)
        hshtParams.Add(ActiveFlagCol, "Y")
        Return CustomerHelper.IsRecordExist(HouseholdMemberTable, hshtParams, hshtRetCols)
    End Function

    ''' <summary>
    ''' Adds the household's own constituent as a member when the id is set and no entry in Members,
    ''' active or not, already has that master and sub id.
    ''' </summary>
    Private Sub AddHouseholdConstituentMember()
        Dim NewMember As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember = Nothing
        If Not String.IsNullOrEmpty(MasterCustomerId) AndAlso _
            (From o In Members Where CType(o, Object).MasterCustomerId = MasterCustomerId AndAlso CType(o, Object).SubCustomerId = SubCustomerId Select o).FirstOrDefault Is Nothing Then
            NewMember = AddMember(MasterCustomerId, SubCustomerId)
        End If

    End Sub

    ''' <summary>
    ''' A dissolved household locks the status (unless the caller excludes it) and no longer
    ''' requires AddressId or MasterCustomerId. Any other status unlocks the status and makes both
    ''' required.
    ''' </summary>
    Private Sub SetReadOnly(ByVal ExcludeHouseholdStatusCode As Boolean)
        Dim HouseHoldDissolved As Boolean = String.Equals(HouseholdStatusCodeString, "DISSOLVED")

        'Need to assign the Status Code before setting it as Read Only 
        If Not ExcludeHouseholdStatusCode Then
            Me.[ReadOnly]("HouseholdStatusCode") = HouseHoldDissolved
        End If
        Me.Required("AddressId") = Not HouseHoldDissolved
        Me.Required("MasterCustomerId") = Not HouseHoldDissolved
    End Sub

    ''' <summary>
    ''' Applies an answered DissolveHouseholdConfirmationIssue: No restores the stored status, and
    ''' any other answer reapplies the flags. The issue is then removed so its answer is used only
    ''' once; an unanswered issue is left in place.
    ''' </summary>
    Private Sub ConfirmDissolveStatus()
        Dim ConfirmIssue As CALNENIX.API.Core.Validation.IIssue
        Dim ConfirmIssueKey As String
        ConfirmIssueKey = DissolveHouseholdConfirmationIssue.GetKey(Me)

        ConfirmIssue = Me.ValidationIssues.Item(ConfirmIssueKey)
        'value=YES; Status date date today; set members to inactive; decrement volunteers & members for clubs; set constituent to inactive
        'value=NO revert status back to original value
        If Not ConfirmIssue Is Nothing AndAlso ConfirmIssue.Responded Then
            If (ConfirmIssue.Response.StandardResponseValue = StandardResponseEnum.No) Then
                'Revert to original status
                Me.HouseholdStatusCodeString = OriginalStatusValue
            Else
                'change the address to readonly
                SetReadOnly(False)
            End If
            Me.ValidationIssues.Remove(ConfirmIssueKey)
        End If
    End Sub

    ''' <summary>
    ''' Records master|sub, e.g. '000123|0', only when no active entry with those ids remains in
    ''' Members. The list is created on first use.
    ''' </summary>
    Private Sub AddRemovedMemberId(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer)
        If Not IsActiveMember(MasterCustomerId, SubCustomerId) Then
            If _RemovedMemberIds Is Nothing Then
                _RemovedMemberIds = New List(Of String)
            End If
            _RemovedMemberIds.Add(String.Format("{0}{1}{2}", MasterCustomerId, "|", SubCustomerId))
        End If
    End Sub

    Private Function IsActiveMember(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
        Dim Member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember
        'Check the members and return back if the member is still active in this household.
        Member = (From o In Me.Members Where DirectCast(o, Object).MasterCustomerId = MasterCustomerId AndAlso DirectCast(o, Object).SubCustomerId = SubCustomerId AndAlso DirectCast(o, Object).ActiveFlag = True Select o).FirstOrDefault
        If Not Member Is Nothing Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' True when any active member has a GOOD HOME or BLANK address detail other than the
    ''' household's current address. False when there are no active members or no such row.
    ''' </summary>
    Private Function IsMemberHasOtherHomeAddress() As Boolean
        Dim IsHasOtherHomeAdrress As Boolean = False
        Dim ds As DataSet
        Dim selectRequest As SimpleRequest
        Dim SbFilter As New System.Text.StringBuilder
        Dim member As CALNENIX.API.CustomerInfo.ICustomerHouseholdMember

        For Each member In From o In Members Where DirectCast(o, Object).ActiveFlag = True Select o
            If SbFilter.Length > 0 Then
                SbFilter.AppendFormat(" OR ")
            End If
            SbFilter.AppendFormat(" (MASTER_CUSTOMER_ID={0} AND SUB_CUSTOMER_ID={1}) ", Functions.QuoteString(member.MasterCustomerId), member.SubCustomerId)
        Next
        If SbFilter.Length > 0 Then

            ' Ids are quoted with QuoteString and AddressId goes in as a number. Only one row is
            ' fetched because only its presence matters.
            selectRequest = New SimpleRequest("MemberHasOtherHomeAddress", String.Format("SELECT TOP 1 1 FROM CUS_ADDRESS_DETAIL (NOLOCK) WHERE CUS_ADDRESS_ID<>{0} AND ADDRESS_STATUS_CODE='GOOD' AND (ADDRESS_TYPE_CODE='HOME' OR ADDRESS_TYPE_CODE='BLANK') AND ({1}) ", AddressId, SbFilter.ToString), Nothing)
            ds = [Global].GetDataSet(selectRequest)

            If ds Is Nothing OrElse ds.Tables.Count <= 0 OrElse ds.Tables(0).Rows.Count <= 0 Then
                IsHasOtherHomeAdrress = False
            Else
                IsHasOtherHomeAdrress = True
            End If
        End If
        Return IsHasOtherHomeAdrress
    End Function
    ''' <summary>
    ''' Returns the household's latest activities, orders or gifts. It calls
    ''' usp_GetCusHouseholdLatest plus the fill type (e.g. usp_GetCusHouseholdLatestOrders) only
    ''' when that type is not cached. Refresh empties all three caches and forces the Activities
    ''' type, and an empty type also means Activities. A failed call caches nothing, so the next
    ''' call tries again.
    ''' </summary>
    Public Overrides Function GetLatestInteractions(ByVal Refresh As Boolean, ByVal FillType As String) As System.Data.DataSet
        Dim sp As IStoredProcedureRequest
        Dim qr As IQueryRequest
        Dim result As IQueryResult
        Dim applyPrivacy As String

        If Refresh Then
            _latestActivities = Nothing
            _latestOrders = Nothing
            _latestGifts = Nothing
            FillType = "Activities"
        ElseIf String.IsNullOrEmpty(FillType) Then
            FillType = "Activities"
        End If

        If GetInteractions(FillType) Is Nothing Then
            sp = New StoredProcedureRequest("usp_GetCusHouseholdLatest" & FillType)
            With sp.InvocationParameters
                .Add(New StoredProcedureParameterItem("@org_id", Me.BusinessContext.OrgId, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@org_unit_id", Me.BusinessContext.OrgUnitId.ToString, ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@cus_household_id", Me.CustomerHouseholdId.ToString, ParameterDirection.Input))
                'private activity
                If FillType = "Activities" Then
                    applyPrivacy = "N"
                    ' applyPrivacy becomes Y when the current persona has the VIEWPVTCONT access
                    ' point permission, and it is sent to the procedure together with the user id.
                    If [Global].Personas(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).HasAccesspointPermission("VIEWPVTCONT") Then
                        applyPrivacy = "Y"
                    End If
                    .Add(New StoredProcedureParameterItem("@view_private_contact_access_point", applyPrivacy, ParameterDirection.Input))
                    .Add(New StoredProcedureParameterItem("@staff_user_id", [Global].App.Context.UserId, ParameterDirection.Input))
                End If
            End With

            qr = New QueryRequest(sp, Nothing)
            result = [Global].App.Execute(qr)
            If result.Success Then
                SetInteractions(FillType, result.DataSet)
            End If
        End If
        Return GetInteractions(FillType)
    End Function

    ''' <summary>
    ''' Any type other than Orders or Gifts maps to the activities cache, the same mapping
    ''' SetInteractions uses.
    ''' </summary>
    Private Function GetInteractions(ByVal FillType As String) As DataSet
        Select Case FillType
            Case "Orders"
                Return _latestOrders
            Case "Gifts"
                Return _latestGifts
            Case Else
                Return _latestActivities
        End Select
    End Function

    Private Sub SetInteractions(ByVal FillType As String, ByVal Interactions As DataSet)
        Select Case FillType
            Case "Orders"
                _latestOrders = Interactions
                ' Placeholders are filled once, when the orders are stored, because later reads
                ' reuse the cached set.
                UpdateDateInDescription(FillType)
            Case "Gifts"
                _latestGifts = Interactions
            Case Else
                _latestActivities = Interactions
        End Select
    End Sub


    ''' <summary>
    ''' Replaces ##BEGIN_DATE## and ##END_DATE## in DESCRIPTION with the row's date, or with nothing
    ''' when the date is null. The Select patterns use * wildcards to find rows that contain each
    ''' token.
    ''' </summary>
    Private Sub UpdateDateInDescription(ByVal FillType As String)
        Dim dr As DataRow()
        Dim DispDate As String
        Dim i As Integer

        If Not GetInteractions(FillType) Is Nothing AndAlso GetInteractions(FillType).Tables.Count > 0 Then

            dr = GetInteractions(FillType).Tables(0).Select("DESCRIPTION like '*##BEGIN_DATE##*'")
            For i = 0 To dr.Length - 1
                If dr(i)("BEGIN_DATE") Is DBNull.Value Then
                    DispDate = String.Empty
                Else
                    ' Only the date part is shown, in the current culture's short date format.
                    DispDate = CType(dr(i)("BEGIN_DATE"), Date).Date.ToShortDateString
                End If
                dr(i)("DESCRIPTION") = dr(i)("DESCRIPTION").ToString.Replace("##BEGIN_DATE##", DispDate)
            Next


            dr = GetInteractions(FillType).Tables(0).Select("DESCRIPTION like '*##END_DATE##*'")
            For i = 0 To dr.Length - 1
                If dr(i)("END_DATE") Is DBNull.Value Then
                    DispDate = String.Empty
                Else
                    DispDate = CType(dr(i)("END_DATE"), Date).Date.ToShortDateString
                End If
                dr(i)("DESCRIPTION") = dr(i)("DESCRIPTION").ToString.Replace("##END_DATE##", DispDate)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies each source column to the target column of the same name unless it is listed in
    ''' ExcludeFields. Spaces are removed from the list, which is wrapped in commas and compared in
    ''' upper case: 'Id, ModDate' becomes ',Id,ModDate,' and excludes ID and MODDATE, but CUS_ID is
    ''' still copied.
    ''' </summary>
    Private Sub CopyData(ByVal SrcRow As System.Data.DataRow, ByVal TrgRow As System.Data.DataRow, ByVal ExcludeFields As String)

        Dim DataCol As System.Data.DataColumn

        ExcludeFields = String.Format(",{0},", ExcludeFields.Replace(" ", ""))

        For Each DataCol In SrcRow.Table.Columns
            If Not ExcludeFields.ToUpper.Contains(String.Format(",{0},", DataCol.ColumnName.ToUpper)) Then
                TrgRow(DataCol.ColumnName) = SrcRow(DataCol.ColumnName)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Adds one update that sets ADDRESS_STATUS_CODE to BAD with the manual flag, increments
    ''' CONCURRENCY_ID, and stamps MODOPER and MODDATE. It applies to the removed members' GOOD HOME
    ''' or BLANK detail rows on the household address, which is the stored one when _OldAddressId is
    ''' set and otherwise the current AddressId.
    ''' </summary>
    Private Sub AddRequestToMakeAddressBadForRemovedMembers(ByVal RequestSet As CALNENIX.Interfaces.IRequestSet)
        Dim ls As Long
        Dim UpdateReq As CALNENIX.DataAccess.UpdateRequest

        If _RemovedMemberIds IsNot Nothing Then
            Dim sbWhere As New Text.StringBuilder
            For Each sid As String In _RemovedMemberIds
                If Not String.IsNullOrWhiteSpace(sid) Then
                    If sbWhere.Length > 0 Then
                        sbWhere.AppendFormat(" OR ")
                    End If
                    ' Splitting at the last | keeps the master id whole even if it contains |. The
                    ' sub id is numeric and goes in unquoted.
                    sbWhere.AppendFormat(" (MASTER_CUSTOMER_ID={0} AND SUB_CUSTOMER_ID={1}) ", Functions.QuoteString(sid.Substring(0, sid.LastIndexOf("|"))), sid.Substring(sid.LastIndexOf("|") + 1))
                End If
            Next

            ' No update is added when every stored key is blank.
            If sbWhere.Length > 0 Then
                If Me._OldAddressId > 0 Then
                    ls = Me._OldAddressId
                Else ' check if it is an add
                    ls = Me.AddressId
                End If

                UpdateReq = New CALNENIX.DataAccess.UpdateRequest
                With UpdateReq
                    .TableName = "CUS_ADDRESS_DETAIL"
                    .AddColumn("ADDRESS_STATUS_CODE", "'BAD'")
                    .AddColumn("MANUAL_BAD_STATUS_FLAG", "'Y'")
                    .AddColumn("CONCURRENCY_ID", "CONCURRENCY_ID + 1")
                    .AddColumn("MODOPER", Functions.QuoteString(Me.AddModOperatorAlias))
                    .AddColumn("MODDATE", Functions.QuoteString(Functions.InvariantDateFormat([Global].App.ServerDateTime)))
                    .AddCondition(String.Format(" CUS_ADDRESS_ID={0} AND ADDRESS_STATUS_CODE='GOOD' AND (ADDRESS_TYPE_CODE='HOME' OR ADDRESS_TYPE_CODE='BLANK') AND ({1}) ", ls, sbWhere.ToString))
                End With
                RequestSet.Add(UpdateReq)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills all membership rows for this household once, newest order first, and caches them for
    ''' the filtered membership properties.
    ''' </summary>
    Private Function GetAllOrderMembershipInfoHouseholdMemberViewList() As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        If _AllOrderMembershipInfoViewList Is Nothing Then
            _AllOrderMembershipInfoViewList = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
            With _AllOrderMembershipInfoViewList
                .Filter.Add("CustomerHouseHoldId", Me.CustomerHouseholdId)
                .SortProperties.Add("OrderDate", SortDirection.Descending)
                .Fill(True)
            End With
        End If
        Return _AllOrderMembershipInfoViewList
    End Function
#End Region

#Region "Memberships"
    ''' <summary>
    ''' Current memberships in this organization and unit: line status A, and either fulfill status
    ''' A or G with a grace date today or later, or X or T with a cycle end today or later. Built
    ''' once from the shared list and cached.
    ''' </summary>
    Public Overrides ReadOnly Property MembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        Get
            Dim Membership As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
            Dim AllMemberships As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
            If _MembershipsCurrent Is Nothing Then
                _MembershipsCurrent = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
                AllMemberships = GetAllOrderMembershipInfoHouseholdMemberViewList()
                For Each Membership In From o In AllMemberships Where DirectCast(o, Object).OrganizationId = Me.BusinessContext.OrgId _
                                                                 AndAlso DirectCast(o, Object).OrganizationUnitId = Me.BusinessContext.OrgUnitId _
                                                                 AndAlso DirectCast(o, Object).LineStatusCodeString = "A" _
                                                                 AndAlso (((DirectCast(o, Object).FulfillStatusCodeString = "A" OrElse DirectCast(o, Object).FulfillStatusCodeString = "G") AndAlso DirectCast(o, Object).GraceDate >= [Global].App.ServerDateTime.Date) _
                                                                          OrElse ((DirectCast(o, Object).FulfillStatusCodeString = "X" OrElse DirectCast(o, Object).FulfillStatusCodeString = "T") AndAlso DirectCast(o, Object).CycleEndDate >= [Global].App.ServerDateTime.Date)) _
                                                                 Select o
                    _MembershipsCurrent.Add(Membership)
                Next
            End If
            Return _MembershipsCurrent
        End Get
    End Property

    ''' <summary>
    ''' Same current-membership rule as MembershipsCurrent, across all organizations and units.
    ''' </summary>
    Public Overrides ReadOnly Property AllMembershipsCurrent As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        Get
            Dim Membership As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
            Dim AllMemberships As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
            If _AllMembershipsCurrent Is Nothing Then
                _AllMembershipsCurrent = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
                AllMemberships = GetAllOrderMembershipInfoHouseholdMemberViewList()
                For Each Membership In From o In AllMemberships Where DirectCast(o, Object).LineStatusCodeString = "A" _
                                                                 AndAlso (((DirectCast(o, Object).FulfillStatusCodeString = "A" OrElse DirectCast(o, Object).FulfillStatusCodeString = "G") AndAlso DirectCast(o, Object).GraceDate >= [Global].App.ServerDateTime.Date) _
                                                                          OrElse ((DirectCast(o, Object).FulfillStatusCodeString = "X" OrElse DirectCast(o, Object).FulfillStatusCodeString = "T") AndAlso DirectCast(o, Object).CycleEndDate >= [Global].App.ServerDateTime.Date)) _
                                                                 Select o
                    _AllMembershipsCurrent.Add(Membership)
                Next
            End If
            Return _AllMembershipsCurrent
        End Get
    End Property

    ''' <summary>
    ''' Expired (fulfill status E) active lines in this organization and unit whose grace date is
    ''' unset or is yesterday or earlier. On the 10th, a grace date of the 9th is included and one
    ''' of the 10th is not.
    ''' </summary>
    Public Overrides ReadOnly Property MembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        Get
            Dim Membership As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
            Dim AllMemberships As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
            If _MembershipsRecentlyExpired Is Nothing Then
                _MembershipsRecentlyExpired = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
                AllMemberships = GetAllOrderMembershipInfoHouseholdMemberViewList()
                For Each Membership In From o In AllMemberships Where DirectCast(o, Object).OrganizationId = Me.BusinessContext.OrgId _
                                                                 AndAlso DirectCast(o, Object).OrganizationUnitId = Me.BusinessContext.OrgUnitId _
                                                                 AndAlso DirectCast(o, Object).LineStatusCodeString = "A" _
                                                                 AndAlso DirectCast(o, Object).FulfillStatusCodeString = "E" _
                                                                 AndAlso (DirectCast(o, Object).GraceDate = Date.MinValue OrElse DirectCast(o, Object).GraceDate <= [Global].App.ServerDateTime.Date.AddDays(-1)) _
                                                                 Select o
                    _MembershipsRecentlyExpired.Add(Membership)
                Next
            End If
            Return _MembershipsRecentlyExpired
        End Get
    End Property

    ''' <summary>
    ''' Same expiry rule as MembershipsRecentlyExpired, without the organization and unit limit.
    ''' </summary>
    Public Overrides ReadOnly Property AllMembershipsRecentlyExpired As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        Get
            Dim Membership As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
            Dim AllMemberships As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
            If _AllMembershipsRecentlyExpired Is Nothing Then
                _AllMembershipsRecentlyExpired = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
                AllMemberships = GetAllOrderMembershipInfoHouseholdMemberViewList()
                For Each Membership In From o In AllMemberships Where DirectCast(o, Object).LineStatusCodeString = "A" _
                                                                 AndAlso DirectCast(o, Object).FulfillStatusCodeString = "E" _
                                                                 AndAlso (DirectCast(o, Object).GraceDate = Date.MinValue OrElse DirectCast(o, Object).GraceDate <= [Global].App.ServerDateTime.Date.AddDays(-1)) _
                                                                 Select o
                    _AllMembershipsRecentlyExpired.Add(Membership)
                Next
            End If
            Return _AllMembershipsRecentlyExpired
        End Get
    End Property

    ''' <summary>
    ''' Pending (line status P) lines in this organization and unit whose cycle end is unset or
    ''' later than yesterday, that is today or later; on the 10th, a cycle end of the 10th counts.
    ''' </summary>
    Public Overrides ReadOnly Property MembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        Get
            Dim Membership As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
            Dim AllMemberships As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
            If _MembershipsWithRenewalRequests Is Nothing Then
                _MembershipsWithRenewalRequests = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
                AllMemberships = GetAllOrderMembershipInfoHouseholdMemberViewList()
                For Each Membership In From o In AllMemberships Where DirectCast(o, Object).OrganizationId = Me.BusinessContext.OrgId _
                                                                 AndAlso DirectCast(o, Object).OrganizationUnitId = Me.BusinessContext.OrgUnitId _
                                                                 AndAlso DirectCast(o, Object).LineStatusCodeString = "P" _
                                                                 AndAlso (DirectCast(o, Object).CycleEndDate = Date.MinValue OrElse DirectCast(o, Object).CycleEndDate > [Global].App.ServerDateTime.Date.AddDays(-1)) _
                                                                 Select o
                    _MembershipsWithRenewalRequests.Add(Membership)
                Next
            End If
            Return _MembershipsWithRenewalRequests
        End Get
    End Property

    ''' <summary>
    ''' Same renewal-request rule as MembershipsWithRenewalRequests, without the organization and
    ''' unit limit.
    ''' </summary>
    Public Overrides ReadOnly Property AllMembershipsWithRenewalRequests As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
        Get
            Dim Membership As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberView
            Dim AllMemberships As CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList
            If _AllMembershipsWithRenewalRequests Is Nothing Then
                _AllMembershipsWithRenewalRequests = CType(Me.GetCollectionReadOnly(NamespaceEnum.OrderInfo, "OrderMembershipInfoHouseholdMemberViewList"), CALNENIX.API.OrderInfo.IOrderMembershipInfoHouseholdMemberViewList)
                AllMemberships = GetAllOrderMembershipInfoHouseholdMemberViewList()
                For Each Membership In From o In AllMemberships Where DirectCast(o, Object).LineStatusCodeString = "P" _
                                                                 AndAlso (DirectCast(o, Object).CycleEndDate = Date.MinValue OrElse DirectCast(o, Object).CycleEndDate > [Global].App.ServerDateTime.Date.AddDays(-1)) _
                                                                 Select o
                    _AllMembershipsWithRenewalRequests.Add(Membership)
                Next
            End If
            Return _AllMembershipsWithRenewalRequests
        End Get
    End Property
#End Region

End Class
End Namespace
