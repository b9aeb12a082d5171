' Adds computed membership, committee, communication and classification properties to the
' generated Customer business object, reading them from related collections. The membership
' properties share one cached "last activated" row, which GetLastActivatedMembership picks from
' the organization-unit membership summary. The committee properties share a committee list that
' is filtered and filled once, plus a primary membership chosen from that list by sorting. The
' communication properties scan the customer's Communications through three private finders, keyed
' by comm type, primary flag or location code. Several values are cached behind a marker (Nothing,
' -1 or a filled flag), so they reflect the data at first read, and IsLastMembershipNotExpired
' changes only after MembershipExpirationDate has been read.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.EventInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AuditInfo


Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CodeInfo
Imports CALNENIX.Common
Imports CALNENIX.ApplicationRunTimeParameters

Imports CALNENIX.API.UnitInfo
Imports CALNENIX.API.LicenseeInfo

Namespace CustomerInfo
Partial Public Class Customer
    Inherits CALNENIX.API.Generated.CustomerInfo.Customer


#Region " Generated Code "

    ' define a private member variable for each field.

#Region "      Property Name: TotalSubGroupCurrentActiveMemberCount - Caching  "


#End Region

#Region "      Property Name: TotalSubGroupProformaMemberCount - Caching  "

#End Region

#Region "      Property Name: LastActivatedMembership - Caching  "


#End Region

#Region " Property Name: PrimaryCommitteeMembership - Caching  "

#End Region

#Region "Property Name: CommitteeParticipation - Caching  "

#End Region

#Region " Property Name: IsAnAssociateMember - Caching  "

#End Region

#Region " Property Name: CustomerCommunicationsRecordNotPrimary - Caching  "

#End Region

#End Region


#Region " Business Methods "

#Region " Helper Method - Returns the CustomerSegmentMembers collection  "
    ''' <summary>
    ''' Builds a where clause from the three segment keys and fills a new CustomerSegmentMembers
    ''' collection with it; the filled collection is returned through the function name. Each key
    ''' goes through QuoteString before it is joined in, so callers pass raw values.
    ''' </summary>
    Private Function ReturnCusSegmentMembers(ByVal pSegmentRuleCode As String, ByVal pSegmentQualifier1 As String, _
    ByVal pSegmentQualifier2 As String) As ICustomerSegmentMembers
        Dim buffer As New System.Text.StringBuilder

        ReturnCusSegmentMembers = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerSegmentMembers"), CALNENIX.API.CustomerInfo.ICustomerSegmentMembers)
        With buffer
            .Append(" segment_rule_code=" & QuoteString(pSegmentRuleCode))
            .Append(" and segment_qualifier1=" & QuoteString(pSegmentQualifier1))
            .Append(" and segment_qualifier2=" & QuoteString(pSegmentQualifier2))

            'This part of the clause ensures that only one segment member record comes up for orgs that have shared segment rules and code
            .Append(" and org_id in ( ")
            ' Admits rows for the current BusinessContext org and rows marked '[ALL]'. For a
            ' context org id of ABC, the clause gains org_id in ( followed by the quoted ABC, then
            ' '[ALL]' and the closing bracket.
            .Append(QuoteString(BusinessContext.OrgId) & ",'[ALL]'") 'This means that the segment rules setup is not unique for this org
            .Append(" ) ")

            'This part of the clause ensures that only one segment member record comes up for ORG-UNIT s that have shared segment rules and code
            .Append(" and org_unit_id in ( ")
            ' Applies the same two-value restriction to the organization unit, taken from
            ' BusinessContext.OrgUnitId.
            .Append(QuoteString(BusinessContext.OrgUnitId) & ",'[ALL]'")
            .Append(" ) ")
        End With
        With ReturnCusSegmentMembers
            ' The whole clause is added as one raw FilterItem, and Fill then runs it once.
            .Filter.Add(New FilterItem(buffer.ToString))
            .Fill()
        End With
    End Function

#End Region
#Region " Helper Method - Returns the last activated membership - IF any "
    ''' <summary>
    ''' Picks and caches the membership row read by MemberSinceDate, MemberOfAssociation,
    ''' Membership, MembershipExpirationDate and MembershipStatus. It scans
    ''' MembershipSummaryAtOrganizationUnitLevel in collection order and keeps the first row that is
    ''' not a donation, counts toward member totals and has line status "A".
    ''' </summary>
    Private Function GetLastActivatedMembership(ByVal oMembershipList As IOrderMembershipInfoViewList) As IOrderMembershipInfoView
        ' -1 means no qualifying row; any index that is found is 0 or higher.
        Dim RowFound As Integer = -1
        ' Once a row is cached, it is returned on every later call without a rescan, so later
        ' changes to the summary are not seen. If no row qualified, the field stays Nothing and
        ' the next call scans again.
        If _lastActivatedMembership Is Nothing Then
            For CollRowIndex As Integer = 0 To MembershipSummaryAtOrganizationUnitLevel.Count - 1
                If Me.MembershipSummaryAtOrganizationUnitLevel.Item(CollRowIndex).DonationFlag = False Then
                    If Me.MembershipSummaryAtOrganizationUnitLevel.Item(CollRowIndex).IncludeInMemberCountsFlag = True Then
                        ' Example: if row 0 is a donation and rows 1 and 2 both pass all three
                        ' checks, RowFound becomes 1 and row 2 is never looked at.
                        If StringsEqual(Me.MembershipSummaryAtOrganizationUnitLevel.Item(CollRowIndex).LineStatusCode, "A") = True Then
                            RowFound = CollRowIndex
                            Exit For
                        End If
                    End If
                End If
            Next
            If RowFound >= 0 Then
                _lastActivatedMembership = Me.MembershipSummaryAtOrganizationUnitLevel.Item(RowFound)
            End If
        End If
        Return _lastActivatedMembership
    End Function
#End Region

#End Region

#Region " Business Properties and Methods "

#Region " Field Name: MemberSinceDate  "
    ''' <summary>
    ''' Returns InitialBeginDate of the cached last activated membership. An empty summary, or no
    ''' qualifying row, gives CDate(Nothing), which is the default Date value (Date.MinValue), so
    ''' callers must test for that value rather than for Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property MemberSinceDate() As Date
        Get ' Gets last activated membership and then returns IO.InitialBeginDate
            ' The Count check skips the helper when the summary is empty; both fall-through
            ' returns give the same default.
            If CBool(Me.MembershipSummaryAtOrganizationUnitLevel.Count > 0) = True Then
                Dim oMembership As IOrderMembershipInfoView
                oMembership = GetLastActivatedMembership(Me.MembershipSummaryAtOrganizationUnitLevel)
                If oMembership Is Nothing = False Then
                    Return oMembership.InitialBeginDate
                End If
                Return CDate(Nothing)
            End If
            Return CDate(Nothing)
        End Get
    End Property

#End Region

#Region " Field Name: MemberOfAssociation "
    ''' <summary>
    ''' Uses the same lookup as MemberSinceDate but returns the row's Association; with no
    ''' qualifying row the result is Nothing, not an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property MemberOfAssociation() As String
        Get ' Gets last activated membership and then returns IO.Association
            If CBool(Me.MembershipSummaryAtOrganizationUnitLevel.Count > 0) = True Then
                Dim oMembership As IOrderMembershipInfoView
                oMembership = GetLastActivatedMembership(Me.MembershipSummaryAtOrganizationUnitLevel)
                If oMembership Is Nothing = False Then
                    Return oMembership.Association
                End If
                Return CStr(Nothing)
            End If
            Return CStr(Nothing)
        End Get
    End Property

#End Region

#Region " Field Name: Membership "
    ''' <summary>
    ''' Returns the Membership text of the cached row, or Nothing when the summary is empty or no
    ''' row qualifies.
    ''' </summary>
    Public Overrides ReadOnly Property Membership() As String
        Get ' Gets last activated membership and then returns IO.Membership
            If CBool(Me.MembershipSummaryAtOrganizationUnitLevel.Count > 0) = True Then

                Dim oMembership As IOrderMembershipInfoView
                oMembership = GetLastActivatedMembership(Me.MembershipSummaryAtOrganizationUnitLevel)
                If oMembership Is Nothing = False Then
                    Return oMembership.Membership
                End If
                Return CStr(Nothing)
            End If
            Return CStr(Nothing)
        End Get
    End Property

#End Region

#Region " Field Name: IsLastMembershipNotExpired "
    ''' <summary>
    ''' Only reports the backing field; nothing here computes it. MembershipExpirationDate sets the
    ''' field to False as a side effect when the cached membership's fulfill status is "E", so this
    ''' value depends on that property having been read first.
    ''' </summary>
    Public Overrides ReadOnly Property IsLastMembershipNotExpired() As Boolean
        Get
            Return Me._IsLastMembershipNotExpired
        End Get
    End Property

#End Region

#Region " Field Name: MembershipExpirationDate "
    ''' <summary>
    ''' Returns CycleEndDate of the cached last activated membership, or the default Date when there
    ''' is none.
    ''' </summary>
    Public Overrides ReadOnly Property MembershipExpirationDate() As Date
        Get
            ' Gets last activated membership and then returns IO.CycleEndDate
            If CBool(Me.MembershipSummaryAtOrganizationUnitLevel.Count > 0) = True Then
                Dim oMembership As IOrderMembershipInfoView
                oMembership = GetLastActivatedMembership(Me.MembershipSummaryAtOrganizationUnitLevel)
                If oMembership Is Nothing = False Then
                    ' A fulfill status of "E" clears _IsLastMembershipNotExpired. This getter only
                    ' ever sets the field to False, so once cleared it stays False for the life of
                    ' the object.
                    If StringsEqual(oMembership.FulfillStatusCode, "E") = True Then
                        Me._IsLastMembershipNotExpired = False
                    End If
                    Return oMembership.CycleEndDate
                End If
                Return CDate(Nothing)
            End If
            Return CDate(Nothing)
        End Get
    End Property

#End Region

#Region " Field Name: LastRecentMembershipExpirationDate property"
    ''' <summary>
    ''' Takes the first item of MembershipsRecentlyExpired as it stands, so which expiry counts as
    ''' the latest depends on how that collection is ordered. Returns the default Date when the
    ''' collection is empty.
    ''' </summary>
    Public Overrides ReadOnly Property LastRecentMembershipExpirationDate() As Date
        Get
            If MembershipsRecentlyExpired.Count > 0 Then
                Return MembershipsRecentlyExpired.Item(0).CycleEndDate
            Else
                Return CDate(Nothing)
            End If
        End Get
    End Property

#End Region

#Region " Field Name: MembershipStatus "
    ''' <summary>
    ''' Turns the cached membership's fulfill status code into its description through the cached
    ''' application codes (subsystem "MBR", type "FULFILL_STATUS"). Returns an empty string, not
    ''' Nothing, when there is no membership to read.
    ''' </summary>
    Public Overrides ReadOnly Property MembershipStatus() As String
        Get
            If CBool(Me.MembershipSummaryAtOrganizationUnitLevel.Count > 0) = True Then
                ' Gets last activated membership and then returns IO.MembershipStatus
                Dim oMembership As IOrderMembershipInfoView
                oMembership = GetLastActivatedMembership(Me.MembershipSummaryAtOrganizationUnitLevel)
                If Not oMembership Is Nothing Then
                    Dim sFulfillStatusCode As String
                    sFulfillStatusCode = oMembership.FulfillStatusCode
                    ' Description is read straight from the lookup result, so the status code is
                    ' expected to have an entry in the application code cache.
                    Return CachedApplicationData.ApplicationDataCache.ApplicationCode("MBR", "FULFILL_STATUS", sFulfillStatusCode).Description
                End If

                Return ""
            End If
            Return ""
        End Get
    End Property

#End Region

#Region " Field Name: Committee "
    ''' <summary>
    ''' Returns the primary committee membership's name, or String.Empty when there is none. It
    ''' shares _PrimaryCommitteeMembership with CommitteePosition and PrimaryCommitteeMembership, so
    ''' whichever of them runs first does the load.
    ''' </summary>
    Public Overrides ReadOnly Property Committee() As String
        Get
            Dim sCommittee As String = String.Empty
            ' While no primary membership has been found, every read tries the load again. The
            ' underlying list is queried only once; later attempts just re-sort the cached list.
            If _PrimaryCommitteeMembership Is Nothing Then
                GetPrimaryCommitteeMembership()
            End If

            If (Not _PrimaryCommitteeMembership Is Nothing) Then
                sCommittee = _PrimaryCommitteeMembership.CommitteeName
            End If
            Return sCommittee

        End Get
    End Property

#End Region

#Region " Field Name: CommitteePosition "
    ''' <summary>
    ''' Returns the description of the primary membership's position code, or String.Empty when
    ''' there is no primary membership.
    ''' </summary>
    Public Overrides ReadOnly Property CommitteePosition() As String
        Get
            Dim sPosition As String = String.Empty
            If _PrimaryCommitteeMembership Is Nothing Then
                GetPrimaryCommitteeMembership()
            End If

            If (Not _PrimaryCommitteeMembership Is Nothing) Then
                sPosition = _PrimaryCommitteeMembership.PositionCode.Description
            End If
            Return sPosition

        End Get
    End Property

#End Region

#Region " Field Name: PrimaryCommitteeMembership "
    ''' <summary>
    ''' Resolves the primary committee membership on first use. It stays Nothing when the customer
    ''' has no active, unexpired committee participation.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryCommitteeMembership() As ICommitteeMemberListView
        Get

            If _PrimaryCommitteeMembership Is Nothing Then
                GetPrimaryCommitteeMembership()
            End If
            Return _PrimaryCommitteeMembership
        End Get
    End Property

    ''' <summary>
    ''' Loads this customer's active committee memberships once into _oCommitteeMemberListViewList,
    ''' then picks the primary one by sorting. SortProps(1) declares two slots, indexes 0 and 1, one
    ''' for each sort key.
    ''' </summary>
    Private Sub GetPrimaryCommitteeMembership()
        Dim SortProps(1) As SortPropertyInfo
        If _oCommitteeMemberListViewList Is Nothing Then
            ' The list is created and filled only on the first call. If GetCollection returns
            ' Nothing, no query runs and the primary membership stays Nothing.
            Me._oCommitteeMemberListViewList = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMemberListViewList"), ICommitteeMemberListViewList)
            If (Not Me._oCommitteeMemberListViewList Is Nothing) Then
                Me._oCommitteeMemberListViewList.Filter.Add("MemberMasterCustomerId", Me.MasterCustomerId)
                Me._oCommitteeMemberListViewList.Filter.Add("MemberSubCustomerId", Me.SubCustomerId.ToString)
                ' Keeps rows where this customer is the member and the status is "ACTIVE". The raw
                ' clause added next treats a null End_Date as today's server date, so open-ended
                ' memberships and those ending today pass, while one that ended yesterday is left
                ' out.
                Me._oCommitteeMemberListViewList.Filter.Add("ParticipationStatusCode", "ACTIVE")
                'Bug no-90306 begin
                Me._oCommitteeMemberListViewList.Filter.Add(New FilterItem("isnull(End_Date, '" &
                InvariantDateFormat(Global.App.ServerDateTime.Date) & "')  >=  '" &
                InvariantDateFormat(Global.App.ServerDateTime.Date) & "'"))

                'Bug no-90306 end
                Me._oCommitteeMemberListViewList.Fill()
            End If
        End If
        Dim oSortedList As List(Of IBusinessObject)
        If Not Me._oCommitteeMemberListViewList Is Nothing Then


            ' Only a non-empty list is sorted; with no rows, the primary membership stays Nothing.
            If Me._oCommitteeMemberListViewList.Count > 0 _
            Then

                ' The lowest VipCommitteePriority wins, and the earliest BeginDate breaks ties.
                ' For example, given a priority 2 row that began earlier and a priority 1 row that
                ' began later, the priority 1 row is chosen.
                SortProps(0) = New SortPropertyInfo("VipCommitteePriority", CALNENIX.Enumerations.SortDirection.Ascending)
                SortProps(1) = New SortPropertyInfo("BeginDate", CALNENIX.Enumerations.SortDirection.Ascending)

                ' GetSortedList returns IBusinessObject items in the requested order, so the first
                ' element is the winner.
                oSortedList = _oCommitteeMemberListViewList.GetSortedList(SortProps)
                If oSortedList.Count > 0 Then
                    ' The winning element is cast back to the committee view interface and cached.
                    Me._PrimaryCommitteeMembership = CType(oSortedList(0), ICommitteeMemberListView)
                End If

            End If
        End If


    End Sub

#End Region

#Region " Field Name: CommitteeParticipation "
    ''' <summary>
    ''' Holds every committee row that involves this customer, built once and cached in
    ''' _CommitteeParticipation. Unlike GetPrimaryCommitteeMembership, it applies no status or
    ''' end-date filter.
    ''' </summary>
    Public Overrides ReadOnly Property CommitteeParticipation() As ICommitteeMemberListViewList
        Get

            If _CommitteeParticipation Is Nothing = True Then
                Dim RecType As String = RecordType
                ' Companies ("C") and subgroups ("S") can be both the member and the represented
                ' customer, so two lists are filled and combined. Every other record type gets
                ' only the member query.
                If StringInArr(RecType, "C", "S") Then
                    ' The master id is quoted, while SubCustomerId is formatted in unquoted,
                    ' giving for example (MEMBER_MASTER_CUSTOMER_ID=<quoted id> AND
                    ' MEMBER_SUB_CUSTOMER_ID=0).
                    Dim strFilter As String = String.Format("(MEMBER_MASTER_CUSTOMER_ID={0} AND MEMBER_SUB_CUSTOMER_ID={1})", QuoteString(Me.MasterCustomerId), Me.SubCustomerId)
                    Dim oCMLVListMem As ICommitteeMemberListViewList = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMemberListViewList"), ICommitteeMemberListViewList)
                    Dim oFi As FilterItem = New FilterItem(strFilter)
                    oCMLVListMem.Filter.Add(oFi)
                    oCMLVListMem.Fill()

                    ' The second query finds rows where this customer is the one being
                    ' represented.
                    strFilter = String.Format("(REPRESENTING_MAST_CUST={0} AND REPRESENTING_SUB_CUST={1})", QuoteString(Me.MasterCustomerId), Me.SubCustomerId)
                    Dim oCMLVListRep As ICommitteeMemberListViewList = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMemberListViewList"), ICommitteeMemberListViewList)
                    oFi = New FilterItem(strFilter)
                    oCMLVListRep.Filter.Add(oFi)
                    oCMLVListRep.Fill()

                    ' The merge runs only when the representation query returned rows, which is
                    ' checked on the dataset table itself rather than on the collection count.
                    If oCMLVListRep.Dataset.Tables(oCMLVListRep.Schema.TableName).Rows.Count > 0 Then
                        ' DataSet.Merge adds the representation rows to the member list's dataset.
                        ' With preserveChanges False, incoming values replace current values on
                        ' rows that match by primary key.
                        oCMLVListMem.Dataset.Merge(oCMLVListRep.Dataset, False)
                        ' After the merge, the filter is cleared and the list is marked unfilled
                        ' so that Fill runs again. That second fill is given a "1"/"1" filter
                        ' item, and its result becomes the cached list.
                        oCMLVListMem.Filter.Reset()
                        oCMLVListMem.IsFilled = False
                        oCMLVListMem.Filter.Add("1", "1")
                        oCMLVListMem.Fill()
                    End If
                    ' The member list, merged or not, becomes the cached value for later reads.
                    Me._CommitteeParticipation = oCMLVListMem

                Else
                    Dim strFilter As String = String.Format("MEMBER_MASTER_CUSTOMER_ID={0} AND MEMBER_SUB_CUSTOMER_ID={1}", QuoteString(Me.MasterCustomerId), Me.SubCustomerId)
                    Me._CommitteeParticipation = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMemberListViewList"), ICommitteeMemberListViewList)
                    Dim oFilterItm As FilterItem = New FilterItem(strFilter)
                    ' The first Fill argument is the negation of the
                    ' ShowMembershipCurrentOrganizationUnit runtime parameter, so that setting
                    ' controls this fill. The whole member filter is passed as one raw item.
                    Me._CommitteeParticipation.Fill(Not Global.App.ApplicationRuntimeParameters.ShowMembershipCurrentOrganizationUnit, oFilterItm, False)
                End If
            End If
            Return Me._CommitteeParticipation
        End Get
    End Property

#End Region

#Region "Field Name: IsAnAssociateMember"
    ''' <summary>
    ''' Populate this variable only based on OrderMembership_active / OrderMembership_Historical  tables
    ''' </summary>
    Public Overrides ReadOnly Property IsAnAssociateMember() As Boolean
        Get
            ' Computed only once; the filled flag stops repeat scans. The loop only ever sets
            ' _IsAnAssociateMember to True, so a customer found to be an associate stays one for
            ' the object's lifetime.
            If Me._boolIsAnAssociateMemberFlagFilled = False Then
                Dim oMembersh As IOrderMembershipInfoView

                Dim oOrderMembershipInfoViewList As IOrderMembershipInfoViewList = Nothing
                'Populate this variable only based on OrderMembership_active / OrderMembership_Historical  tables

                oOrderMembershipInfoViewList = _
                CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.OrderInfo, "OrderMembershipInfoViewList"), IOrderMembershipInfoViewList)
                ' The memberships scanned are those returned by
                ' GetOrderMembershipInfoViewListWithFilter(False).
                oOrderMembershipInfoViewList = Me.GetOrderMembershipInfoViewListWithFilter(False)

                ' A membership qualifies when its line status is "A" and its fulfill status is A,
                ' X, T or G. It must also have begun by today's server date, with a grace date of
                ' today or later. Example: a cycle that began last month with a grace date next
                ' week passes the date checks; one whose grace date was yesterday does not.
                For Each oMembersh In oOrderMembershipInfoViewList
                    If oMembersh.LineStatusCode = "A" Then
                        If StringInArr(oMembersh.FulfillStatusCode, "A", "X", "T", "G") Then
                            'Order_membership_active view will have ALL PROFORMA + ACTIVE memberships
                            If oMembersh.CycleBeginDate <= Global.App.ServerDateTime.Date Then
                                ' Check if the current date falls within the grace period
                                If oMembersh.GraceDate >= Global.App.ServerDateTime.Date Then

                                    ' All three conditions must hold, so a row that is not the
                                    ' primary association at the primary level, or that has an
                                    ' empty corporate master customer id, does not mark the
                                    ' customer as an associate.
                                    If oMembersh.PrimaryAssociationFlag = True AndAlso oMembersh.PrimaryLevelFlag = True _
                                    AndAlso oMembersh.CorporateMasterCustomerID.Length > 0 Then
                                        _IsAnAssociateMember = True

                                    End If
                                End If
                            End If
                        End If

                    End If
                Next
                Me._boolIsAnAssociateMemberFlagFilled = True

            End If
            Return _IsAnAssociateMember


        End Get

    End Property

#End Region

#Region " Filed Name: CustomerOptIns  - Declaration  "
    ''' <summary>
    ''' Populate all UnSubscribedOptions with 'WALK' OptionType as Non-default 'WALK' marketing options 
    ''' </summary>
    ''' <remarks>This method creates 'New' (not Unchanged) customerOptin__ records AND DOES NOT SAVE THEM
    ''' The save will be done by 'Customer_Save' which will call 'PrepareToSave' before saving
    '''  This has to be created only for Non-Customer 'WALK' records</remarks>
    Private Function CreateWalkOptInRecords() As Boolean
        ' Sets OptionType to "WALK" before UnsubscribedOptions is read below; the loop still
        ' checks each option's type code itself.
        OptionType = "WALK"

        ' For each unsubscribed option of type WALK, a new opt-in row is added to CustomerOptIns
        ' with OptedInFlag False, copying the option's names, description and default
        ' communication method. Nothing is saved here, and calling this twice adds a second set of
        ' rows.
        For Each oMktgOpt As IUnSubscribedOptions In UnsubscribedOptions
            Dim oCusOptIn As ICustomerOptIn = Nothing
            If oMktgOpt.OptionTypeCode = "WALK" Then
                oCusOptIn = Me.CustomerOptIns.AddNew()
                With oCusOptIn
                    .MasterCustomerId = Me.MasterCustomerId
                    .SubCustomerId = Me.SubCustomerId

                    .OptionTypeCode.Code = "WALK"
                    .OptionShortNameString = oMktgOpt.OptionShortName
                    .OptionDescription = oMktgOpt.OptionDescription
                    .OptionShortSubNameString = oMktgOpt.OptionShortSubname
                    .OptedInFlag = False
                    .PreferredCommunicationMethodCode = oMktgOpt.DefaultCommunicationMethodCode
                End With
                ' AddNew can return a row that is not yet in its table; a detached row is added to
                ' its table here so it becomes one of the table's rows.
                If oCusOptIn.SourceRow.RowState = DataRowState.Detached Then
                    oCusOptIn.SourceRow.Table.Rows.Add(oCusOptIn.SourceRow)
                End If

            End If
        Next


    End Function

#End Region

#Region " Field Name: IsCustomerACommittee "
    ''' <summary>
    ''' Record type codes used in this class are "T" committee, "C" company, "I" individual and "S"
    ''' subgroup; each Is... property is a plain comparison against one code.
    ''' </summary>
    Public Overrides ReadOnly Property IsCustomerACommittee() As Boolean
        Get
            Return CBool(Me.RecordType = "T")

        End Get

    End Property

#End Region

#Region " Field Name: IsCustomerACompany "
    Public Overrides ReadOnly Property IsCustomerACompany() As Boolean
        Get
            Return CBool(Me.RecordType = "C")

        End Get

    End Property

#End Region

#Region " Field Name: IsCustomerAnIndividual "
    Public Overrides ReadOnly Property IsCustomerAnIndividual() As Boolean
        Get
            Return CBool(Me.RecordType = "I")
        End Get

    End Property

#End Region

#Region " Field Name: IsCustomerASubgroup "

    Public Overrides ReadOnly Property IsCustomerASubgroup() As Boolean
        Get
            Return CBool(Me.RecordType = "S")

        End Get

    End Property
#End Region

#Region " Field Name: IsCustomerActive "

    ''' <summary>
    ''' Active means the status code maps, in the cached "CUS"/"CUSTOMER_STATUS" application codes,
    ''' to an entry whose Option2 upper-cases to "ACTIVE". For example, Option2 "Active" gives True,
    ''' while an empty status code, an unknown code or any other Option2 gives False.
    ''' </summary>
    Public Overrides Property IsCustomerActive() As Boolean
        Get
            If Me.CustomerStatusCodeString.Length = 0 Then
                Return False
            Else
                Dim oAppCodeForCusStatus As IApplicationCode = CType(CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CUSTOMER_STATUS", Me.CustomerStatusCodeString), IApplicationCode)

                If Not oAppCodeForCusStatus Is Nothing Then
                    If oAppCodeForCusStatus.Option2.ToUpper = "ACTIVE" Then

                        Return True
                    End If


                End If
            End If

            Return False


        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

#End Region

#Region " Field Name: ShortNameCode "
    ''' <summary>
    ''' The setter stores the value first and then checks it. For committees,
    ''' CheckSimilarShortNameCodes queries the customers, and the combined result goes to the
    ''' ShortNameCodeRepeatedForCommitteeAndSubGroups rule's Assert together with this customer.
    ''' </summary>
    Public Overrides Property ShortNameCode() As String
        Get
            Return MyBase.ShortNameCode

        End Get
        Set(ByVal Value As String)
            MyBase.ShortNameCode = Value

            ' AndAlso short-circuits, so non-committee customers never run the duplicate query.
            ShortNameCodeRepeatedForCommitteeAndSubGroups.Assert _
            (Me.IsCustomerACommittee() = True AndAlso CheckSimilarShortNameCodes() = True, Me)

        End Set
    End Property
    ''' <summary>
    ''' Returns True when at least one customer with the same organization, organization unit and
    ''' record type has this short name code. The query reads the value just stored through MyBase.
    ''' </summary>
    Private Function CheckSimilarShortNameCodes() As Boolean
        Dim oCustomers As ICustomers = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "Customers"), ICustomers)

        oCustomers.FillMode = Enumerations.CollectionFillModeEnum.Default_NoFilter

        oCustomers.Filter.Add("OrganizationId", Me.OrganizationId)
        oCustomers.Filter.Add("OrganizationUnitId", Me.OrganizationUnitId)
        oCustomers.Filter.Add("RecordType", Me.RecordType)
        oCustomers.Filter.Add("ShortNameCode", Me.ShortNameCode)
        oCustomers.Fill()
        If oCustomers.Count > 0 Then
            Return True
        Else
            Return False
        End If


    End Function
#End Region

#Region " Helper Method: Returns Primary Telephone, Fax, Email, Web  communications records if any  "

    ''' <summary>
    ''' Returns primary CustomerCommunication record as a resultr of cycliing thru
    ''' PRIMARY  Comms. collection based on a filter of pCommTypeCodeString='PHONE'
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ReturnPrimaryCommunicationRecord(ByVal pCommTypeCode As String, Optional ByVal pPrimaryRecord As Boolean = True) As ICustomerCommunication
        ' Might not go to the DB as this method checks if the collection has been loaded
        Dim oCustomerComm As ICustomerCommunication = Nothing
        ' Returns the first communication in collection order whose type matches and whose
        ' PrimaryFlag equals pPrimaryRecord, or Nothing if none match. Every caller in this class
        ' uses the default of True.
        For Each oCustomerCommunication As ICustomerCommunication In Me.Communications
            If oCustomerCommunication.CommTypeCodeString = pCommTypeCode AndAlso _
            oCustomerCommunication.PrimaryFlag = pPrimaryRecord _
            Then
                oCustomerComm = oCustomerCommunication
                Exit For
            End If
        Next
        Return oCustomerComm
    End Function
    ''' <summary>
    ''' Returns communication record for the requested comm_type_code and comm_location_code
    ''' Should be called only for web-related comm types
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ReturnSocialNetworkingRecord(ByVal pCommTypeCode As String, ByVal pCommLocationCode As String) As ICustomerCommunication
        ' Might not go to the DB as this method checks if the collection has been loaded
        Dim oCustomerComm As ICustomerCommunication = Nothing
        'to access only those comms row that have not been deleted
        If Me.Communications.Count > 0 Then
            ' FindObject gets property names mapped to the values they must hold, here
            ' CommTypeCodeString and CommLocationCodeString; for example, ("WEB","TWITTER") finds
            ' the Twitter web record. The Count check above skips the search when the collection
            ' is empty.
            Dim oNVList As New Collections.Specialized.ListDictionary
            oNVList.Add("CommTypeCodeString", pCommTypeCode)
            oNVList.Add("CommLocationCodeString", pCommLocationCode)
            oCustomerComm = CType(Me.Communications.FindObject(oNVList), ICustomerCommunication)

        End If
        Return oCustomerComm
    End Function
    ''' <summary>
    ''' Returns the first non-primary CustomerCommunication record of the requested comm type
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ReturnNonPrimaryCommunicationRecord(ByVal pCommTypeCode As String) As ICustomerCommunication
        ' Might not go to the DB as this method checks if the collection has been loaded
        Dim oCustomerComm As ICustomerCommunication = Nothing
        ' Does the same scan as the primary finder, but the flag is fixed to False, so it returns
        ' the first non-primary record of the type.
        For Each oCustomerCommunication As ICustomerCommunication In Me.Communications
            If oCustomerCommunication.CommTypeCodeString = pCommTypeCode AndAlso _
            oCustomerCommunication.PrimaryFlag = False _
            Then
                oCustomerComm = oCustomerCommunication
                Exit For
            End If
        Next
        Return oCustomerComm
    End Function

#End Region

#Region " Field Name: PrimaryPhoneRecord "
    ''' <summary>
    ''' Each primary property passes one comm type code to ReturnPrimaryCommunicationRecord and
    ''' returns Nothing when no primary record of that type exists.
    ''' </summary>
    Public Overrides ReadOnly Property PrimaryPhoneRecord() As ICustomerCommunication
        Get
            Return ReturnPrimaryCommunicationRecord("PHONE")


        End Get

    End Property

#End Region

#Region " Field Name: PrimaryFaxRecord "

    Public Overrides ReadOnly Property PrimaryFaxRecord() As ICustomerCommunication
        Get
            Return ReturnPrimaryCommunicationRecord("FAX")

        End Get

    End Property

#End Region

#Region " Field Name: PrimaryEmailRecord"
    Public Overrides ReadOnly Property PrimaryEmailRecord() As ICustomerCommunication
        Get
            Return ReturnPrimaryCommunicationRecord("EMAIL")

        End Get

    End Property
#End Region

#Region " Field Name: PrimaryWebRecord "
    Public Overrides ReadOnly Property PrimaryWebRecord() As ICustomerCommunication
        Get
            Return ReturnPrimaryCommunicationRecord("WEB")

        End Get

    End Property
#End Region
#Region " Field Name: MobilePhoneRecord " '#117831
    Public Overrides ReadOnly Property MobilePhoneRecord() As ICustomerCommunication
        Get
            Return ReturnPrimaryCommunicationRecord("MOBILE")

        End Get

    End Property
#End Region
#Region " Field Name: FaceBookRecord "
    ''' <summary>
    ''' The social records all share comm type WEB and differ only by location code, so they use the
    ''' two-key finder.
    ''' </summary>
    Public Overrides ReadOnly Property FaceBookRecord() As ICustomerCommunication
        Get
            Return ReturnSocialNetworkingRecord("WEB", "FACEBOOK")

        End Get

    End Property
#End Region

#Region " Field Name: TwitterRecord "
    Public Overrides ReadOnly Property TwitterRecord() As ICustomerCommunication
        Get
            Return ReturnSocialNetworkingRecord("WEB", "TWITTER")

        End Get

    End Property
#End Region

#Region " Field Name: LinkedInRecord "
    Public Overrides ReadOnly Property LinkedInRecord() As ICustomerCommunication
        Get
            Return ReturnSocialNetworkingRecord("WEB", "LINKEDIN")

        End Get

    End Property
#End Region

#Region " Field Name: OrganizationId "
    ''' <summary>
    ''' When the customer is a committee ("T") or subgroup ("S") in the Immutable object state, the
    ''' CannotChangeOrgInfoForCommitteeAndSubGroups rule is asserted and the new value is dropped.
    ''' For any other type or state, the value is stored on the base.
    ''' </summary>
    Public Overrides Property OrganizationId() As String
        Get
            Return MyBase.OrganizationId

        End Get
        Set(ByVal Value As String)

            CannotChangeOrgInfoForCommitteeAndSubGroups.Assert _
            ((Me.ObjectState = Enumerations.BusinessObjectState.Immutable) AndAlso (Me.RecordType = "T" OrElse Me.RecordType = "S"), Me)
            ' Uses the same condition as the assert, so a rejected change leaves
            ' MyBase.OrganizationId unchanged.
            If Not (Me.ObjectState = Enumerations.BusinessObjectState.Immutable AndAlso (Me.RecordType = "T" OrElse Me.RecordType = "S")) Then
                MyBase.OrganizationId = Value
            End If


        End Set

    End Property

#End Region

#Region " Field Name: OrganizationUnitId "
    ''' <summary>
    ''' Applies the same guard as OrganizationId, this time to the organization unit.
    ''' </summary>
    Public Overrides Property OrganizationUnitId() As String
        Get
            Return MyBase.OrganizationUnitId

        End Get
        Set(ByVal Value As String)
            CannotChangeOrgInfoForCommitteeAndSubGroups.Assert _
             ((Me.ObjectState = Enumerations.BusinessObjectState.Immutable) AndAlso (Me.RecordType = "T" OrElse Me.RecordType = "S"), Me)
            If Not (Me.ObjectState = Enumerations.BusinessObjectState.Immutable AndAlso (Me.RecordType = "T" OrElse Me.RecordType = "S")) Then
                MyBase.OrganizationUnitId = Value
            End If

        End Set

    End Property
#End Region

#Region " Field Name: NonPrimaryCommunicationRecords "
    ''' <summary>
    ''' Returns the same collection instance on every read but rebuilds it each time. It is cleared,
    ''' its dataset changes are accepted, and it is refilled with non-primary communications whose
    ''' state is Added, Dirty or Immutable, so deleted records are left out. A reference kept from
    ''' an earlier read changes when this property is read again.
    ''' </summary>
    Public Overrides ReadOnly Property NonPrimaryCommunicationRecords() As ICustomerCommunications
        Get
            If Me._NonPrimaryCommunicationRecords Is Nothing Then
                _NonPrimaryCommunicationRecords = CType(Me.GetCollection(CALNENIX.Enumerations.NamespaceEnum.CustomerInfo, "CustomerCommunications"), ICustomerCommunications)
            End If
            _NonPrimaryCommunicationRecords.ClearAll()
            _NonPrimaryCommunicationRecords.Dataset.AcceptChanges()

            For Each cc As ICustomerCommunication In Communications
                'to fill only those records that are valid
                If cc.ObjectState = Enumerations.BusinessObjectState.Added OrElse _
                cc.ObjectState = Enumerations.BusinessObjectState.Dirty OrElse _
                cc.ObjectState = Enumerations.BusinessObjectState.Immutable Then
                    If cc.PrimaryFlag = False Then
                        _NonPrimaryCommunicationRecords.Add(cc)
                    End If
                End If
            Next
            Return _NonPrimaryCommunicationRecords

        End Get

    End Property
#End Region

#Region " Field Name: TotalSubGroupCurrentActiveMemberCount - Caching  "
    ''' <summary>
    ''' -1 marks the count as not yet loaded. The first read asks GetSubGroupMemberCount for status
    ''' "A" and caches the result.
    ''' </summary>
    Public Overrides ReadOnly Property TotalSubGroupCurrentActiveMemberCount() As Integer
        Get
            If Me._TotalSubGroupCurrentActiveMemberCount = -1 Then
                Me._TotalSubGroupCurrentActiveMemberCount = Me.GetSubGroupMemberCount("A")
            End If
            Return _TotalSubGroupCurrentActiveMemberCount

        End Get

    End Property

#End Region

#Region " Field Name: TotalSubGroupProformaMemberCount  - Caching "
    ''' <summary>
    ''' Uses the same caching as the active count, with status "P" for proforma members.
    ''' </summary>
    Public Overrides ReadOnly Property TotalSubGroupProformaMemberCount() As Integer
        Get
            If Me._TotalSubGroupProformaMemberCount = -1 Then
                Me._TotalSubGroupProformaMemberCount = Me.GetSubGroupMemberCount("P")
            End If
            Return _TotalSubGroupProformaMemberCount

        End Get

    End Property

#End Region

#Region " Field Name: TotalSubGroupMemberCount "
    ''' <summary>
    ''' Adds the two cached counts; for example, 12 active and 3 proforma give 15. Each part is
    ''' loaded on first use.
    ''' </summary>
    Public Overrides ReadOnly Property TotalSubGroupMemberCount() As Integer
        Get
            Return Me.TotalSubGroupCurrentActiveMemberCount + Me.TotalSubGroupProformaMemberCount
        End Get

    End Property

#End Region

#End Region

End Class

End Namespace
