' Adds committee-structure-detail rules on top of the generated base class. Validate checks the
' committee, representing and source customers, and checks that a representing committee or
' subgroup shares the committee customer's organization and unit. The TermCode and NumberOfMembers
' setters raise or clear a warning whenever a saved structure that has members is edited.
' SourcePositionList builds its query in GetSelectRequest_SourcePositionList and runs it with a
' matching parameter table to list the positions open in the chosen source committee; clearing
' SourceCommitteeMasterCustomer resets the source sub customer and position, which makes that list
' empty. CurrentCommitteeMemberCountForPosition counts members through the filtered list helper,
' and every date filter uses the date part of App.ServerDateTime.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CommitteeInfo
Imports CALNENIX.API.Base.ApplicationInfo
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common.Functions


Namespace CommitteeInfo

    ''' <summary>
    ''' Each constructor only forwards to the generated base class, which holds the field storage;
    ''' this class adds validation, setter warnings and derived lists.
    ''' </summary>
    <Serializable()> _
    Public Class CommitteeStructureDetail
        Inherits Generated.CommitteeInfo.CommitteeStructureDetail

#Region " Constructors "

        ''' <summary>
        ''' Serialization constructor; all state is restored by the base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

#End Region

        ''' <summary>
        ''' Base validation runs first, then the committee customer check, the optional representing
        ''' customer check, the organization unit rule and finally the source committee customer
        ''' check.
        ''' </summary>
        Public Overloads Overrides Sub Validate()
            MyBase.Validate()
            ' from SP com_cm.cm_a111_pre
            CustomerValidator.Assert(Me, "CommitteeMasterCustomer", "CommitteeSubCustomer", "T", "", True)

            ' An empty representing master customer means none was chosen, so its validation is
            ' skipped entirely.
            If Me.RepresentingMasterCustomer.Length > 0 Then
                CustomerValidator.Assert(Me, "RepresentingMasterCustomer", "RepresentingSubCustomer", "", "", True)
            End If


            ' from com_cm.cm_x111_vsc check_reps

            ' assume valid and only reset if doing a reasonable check
            Dim repCmteeIsDescendentOfMaster As Boolean = True
            ' The flag starts True so the organization rule passes when there is no representing
            ' customer, when it is not loaded, or when it is an ordinary customer; only a
            ' representing committee or subgroup is compared.
            If RepresentingMasterCustomer.Length > 0 Then
                If Not RepresentingCustomer Is Nothing Then
                    ' Both the organization id and the organization unit id must match. For
                    ' example, representing org A unit 2 against committee org A unit 1 gives
                    ' False.
                    If RepresentingCustomer.IsCustomerACommittee Or _
                       RepresentingCustomer.IsCustomerASubgroup Then
                        repCmteeIsDescendentOfMaster = _
                        RepresentingCustomer.OrganizationId = CommitteeCustomer.OrganizationId And _
                        RepresentingCustomer.OrganizationUnitId = CommitteeCustomer.OrganizationUnitId

                    Else
                        ' it's just a normal customer
                    End If
                End If
            End If

            ' The issue is raised when the flag is False, meaning a mismatch, and cleared
            ' otherwise.
            CustomerCannotBeFromDifferentOrgUnit.Assert(Not repCmteeIsDescendentOfMaster, Me)


            ' This runs unconditionally, unlike the representing customer check, and uses the same
            ' arguments as the committee customer check.
            CustomerValidator.Assert(Me, "SourceCommitteeMasterCustomer", "SourceCommitteeSubCustomer", "T", "", True)

        End Sub

        Public Overrides Property TermCode() As Core.ICode
            Get
                Return MyBase.TermCode
            End Get
            Set(ByVal value As Core.ICode)
                ' The value is stored first; the check below only decides whether the warning
                ' issue is added or removed.
                MyBase.TermCode = value

                ' from com_sp_cm.cm_a112_pre

                Dim warningCondition As Boolean = False

                ' The warning fires only when all three hold: the record already exists (not
                ' Added), the committee customer enforces structure, and the master already has
                ' members. Any other assignment clears it; for example, editing a saved detail
                ' under an enforced committee with three members raises it.
                If Not (ObjectState = Enumerations.BusinessObjectState.Added) Then
                    If CommitteeCustomer.EnforceCommitteeStructureFlag Then
                        If Me.CommitteeStructureMaster.Members.Count > 0 Then
                            warningCondition = True
                        End If
                    End If
                End If
                ' TermCode and NumberOfMembers use the same issue type, whose key is the object
                ' Guid plus the type name. The latest assignment of either field therefore decides
                ' whether the warning stays.
                WarningOnChangeOfNoOfMembersAndTermCode.Assert(warningCondition, Me, "Term Code")

            End Set
        End Property

        Public Overrides Property NumberOfMembers() As Long
            Get
                Return MyBase.NumberOfMembers
            End Get
            Set(ByVal value As Long)

                ' Same rule as the TermCode setter; only the field name shown in the warning text
                ' differs.
                MyBase.NumberOfMembers = value
                ' from com_sp_cm.cm_a112_pre


                Dim warningCondition As Boolean = False

                If Not (ObjectState = Enumerations.BusinessObjectState.Added) Then
                    If CommitteeCustomer.EnforceCommitteeStructureFlag Then
                        If Me.CommitteeStructureMaster.Members.Count > 0 Then
                            warningCondition = True
                        End If
                    End If
                End If
                WarningOnChangeOfNoOfMembersAndTermCode.Assert(warningCondition, Me, "Number Of Members")

            End Set
        End Property

        ''' <summary>
        ''' Returns an empty list when no source committee is chosen and Nothing when the query
        ''' reports failure. Otherwise it returns one entry per row, keyed by position_code with
        ''' descr as its text.
        ''' </summary>
        Public Overrides ReadOnly Property SourcePositionList() As Core.ICodeList
            Get
                ' This property will return the positions available for the source committee
                ' if user has chosen a source Committee and nothing otherwise
                Dim positionlist As Core.ICodeList = Nothing


                ' These names and values mirror the parameters bound inside
                ' GetSelectRequest_SourcePositionList; both use today's server date for the
                ' current and begin dates.
                Dim param As New Hashtable
                If SourceCommitteeMasterCustomer.Length = 0 Then
                    Return New Core.CodeList
                End If
                param.Add("p_current_date", InvariantDateFormat(App.ServerDateTime.Date))
                param.Add("p_begin_date", InvariantDateFormat(App.ServerDateTime.Date))
                param.Add("p_subsystem", "COM")
                param.Add("p_type", "POSITION")

                param.Add("p_committee_mast_cust", SourceCommitteeMasterCustomer)
                param.Add("p_committee_sub_cust", SourceCommitteeSubCustomer)
                Dim qr As IQueryResult = App.Execute(GetSelectRequest_SourcePositionList, param)
                If qr.Success Then
                    positionlist = New CodeList
                    ' Only the first table of the result set is read.
                    For Each r As DataRow In qr.DataSet.Tables(0).Rows
                        positionlist.Add(CStr(r("position_code")), CStr(r("descr")))
                    Next
                End If
                Return positionlist
            End Get
        End Property

        ''' <summary>
        ''' Counts current memberships for this detail's committee, sub customer and position. Each
        ''' read fills a new list from the database.
        ''' </summary>
        Public Overrides ReadOnly Property CurrentCommitteeMemberCountForPosition() As Integer
            Get
                Return GetCommitteeMemberListViewListWithFilter(CommitteeMembershipEnum.Current).Count
            End Get
        End Property

        ''' <summary>
        ''' Selects which date filter GetCommitteeMemberListViewListWithFilter adds; the committee,
        ''' sub customer and position filters apply in every case.
        ''' </summary>
        Private Enum CommitteeMembershipEnum
            Past
            Current
            Future
        End Enum

        Public Overrides Property SourceCommitteeMasterCustomer() As String
            Get
                Return MyBase.SourceCommitteeMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.SourceCommitteeMasterCustomer = value
                ' Setting Nothing or an empty string also nulls the source sub customer and resets
                ' the source position, so no position from the previous committee remains. A
                ' non-empty value leaves both untouched.
                If String.IsNullOrEmpty(value) Then
                    SetNull("SourceCommitteeSubCustomer")
                    Me.SourcePositionCode.ResetCodeValue()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Joins structure master csm to details csd on master customer, sub customer and begin
        ''' date, and joins details to app_code ac on position_code = code. It returns
        ''' csd.position_code and ac.descr.
        ''' </summary>
        Private Function GetSelectRequest_SourcePositionList() As SelectRequest

            ' Construct the request
            Dim prequest As ISelectRequest = New SelectRequest("Select1")

            Dim pselecttableCSM As ISelectTable = New SelectTable("com_committee_struct_mast", "csm")
            Dim pselecttableCSD As ISelectTable = New SelectTable("com_committee_struct_dtl", "csd")
            Dim pselecttableAC As ISelectTable = New SelectTable("app_code", "ac")
            pselecttableCSD.ResultColumns.Add("position_code")
            pselecttableAC.ResultColumns.Add("descr")

            prequest.Tables.Add(pselecttableCSM)
            prequest.Tables.Add(pselecttableCSD)
            prequest.Tables.Add(pselecttableAC)

            Dim tj As TableJoin = New TableJoin("Csm_Csd", "Csm", "Csd")
            tj.ColumnJoins.Add("committee_mast_cust", "committee_mast_cust")
            tj.ColumnJoins.Add("committee_sub_cust", "committee_sub_cust")
            tj.ColumnJoins.Add("begin_date", "begin_date")
            prequest.TableJoins.Add(tj)

            ' WHERE EXPRESSION 
            prequest.Parameters.Add("csm", "begin_date", "p_begin_date", InvariantDateFormat(App.ServerDateTime.Date))


            ' csm.begin_date is tied to a parameter holding today's date. The expression built
            ' here keeps structures whose end_date is null or not before today.
            Dim scm_endDate As SelectedColumn = New SelectedColumn("csm", "end_date")
            Dim SqlUnaryLogicalExpression_1 As New SqlUnaryLogicalExpression(SqlUnaryLogicalOperators.IsNull, scm_endDate)

            ' This parameter has empty table and column names and is referenced through
            ' ConstructParameterExpression in the comparison below.
            Dim paramItemCurrentDate As ParameterItem = New ParameterItem(String.Empty, String.Empty, "p_current_date", InvariantDateFormat(App.ServerDateTime.Date))
            prequest.Parameters.Add(paramItemCurrentDate)

            Dim SqlBinaryLogicalExpression_2 As SqlBinaryLogicalExpression = New SqlBinaryLogicalExpression(SqlBinaryLogicalOperators.GreaterEqualTo, scm_endDate,
                                                                                         paramItemCurrentDate.ConstructParameterExpression())

            ' The condition is end_date >= today OR end_date IS NULL, so a structure that ended
            ' yesterday is dropped and one with no end date is kept.
            Dim sqlBinaryLogicalExpression_OR As SqlBinaryLogicalExpression = New SqlBinaryLogicalExpression(SqlBinaryLogicalOperators.Or, SqlBinaryLogicalExpression_2, SqlUnaryLogicalExpression_1)

            prequest.WhereExpressions.Add(sqlBinaryLogicalExpression_OR)


            ' Limits app_code to subsystem COM and type POSITION, the same pair
            ' PositionListForCommittee filters on.
            Dim parameterSub As ParameterItem = New ParameterItem("ac", "subsystem", "p_subsystem", "COM")
            prequest.Parameters.Add(parameterSub)

            Dim parameterType As ParameterItem = New ParameterItem("ac", "type", "p_type", "POSITION")
            prequest.Parameters.Add(parameterType)


            ' Details join to app_code through position_code = code, which supplies the descr
            ' column.
            Dim AC_Csd As TableJoin = New TableJoin("Ac_Csd", "csd", "ac")
            AC_Csd.ColumnJoins.Add("position_code", "code")
            prequest.TableJoins.Add(AC_Csd)

            ' The source committee values are read when the request is built, so they must be set
            ' before SourcePositionList is read.
            prequest.Parameters.Add("csm", "committee_mast_cust", "p_committee_mast_cust", SourceCommitteeMasterCustomer)
            prequest.Parameters.Add("csm", "committee_sub_cust", "p_committee_sub_cust", SourceCommitteeSubCustomer)

            Return CType(prequest, SelectRequest)
        End Function

#Region " Get CommitteeMemberListViewList "
        ''' <summary>
        ''' Takes a fresh member list from GetCollection and filters it by this detail's committee
        ''' master, sub customer and position code. It then adds the date filter for the requested
        ''' membership and fills the list before returning it.
        ''' </summary>
        Private Function GetCommitteeMemberListViewListWithFilter(ByVal pCommitteeMembership As CommitteeMembershipEnum) As ICommitteeMemberListViewList

            ' bring the collection
            Dim pList As ICommitteeMemberListViewList = CType(GetCollection(Enumerations.NamespaceEnum.CommitteeInfo, "CommitteeMemberListViewList"), ICommitteeMemberListViewList)
            With pList
                With .Filter
                    .Add("CommitteeCustomerId", Enumerations.QueryOperatorEnum.Equal, CommitteeMasterCustomer)

                    .Add("CommitteeSubId", Enumerations.QueryOperatorEnum.Equal, CStr(CommitteeSubCustomer))

                    .Add("PositionCode", Enumerations.QueryOperatorEnum.Equal, PositionCodeString)

                    Select Case pCommitteeMembership

                        Case CommitteeMembershipEnum.Current
                            ' Current members have 
                            '   begin date <= current date and 
                            '   end_date >= current date
                            '
                            .Add("BeginDate", Enumerations.QueryOperatorEnum.LessEqualTo, InvariantDateFormat(App.ServerDateTime.Date))
                            ' This is raw SQL evaluated by the database; isnull substitutes
                            ' getdate() for a null End_Date, so open-ended memberships always
                            ' count as current.
                            .Add(New FilterItem("isnull(End_Date, getdate())  >=  getdate()"))
                        ' The comparison is strictly greater-than, so a member beginning today
                        ' matches Current rather than Future.
                        Case CommitteeMembershipEnum.Future
                            ' Future members have 
                            '   begin date > current date
                            .Add("BeginDate", Enumerations.QueryOperatorEnum.GreaterThan, InvariantDateFormat(App.ServerDateTime.Date))

                        ' A membership whose EndDate is before today's server date counts as past.
                        Case CommitteeMembershipEnum.Past
                            ' Past members have 
                            '   end_date    < current date 
                            '
                            .Add("EndDate", Enumerations.QueryOperatorEnum.LessThan, InvariantDateFormat(App.ServerDateTime.Date))

                    End Select

                End With
                ' Fill runs with every filter added above, so filters must be in place before this
                ' call.
                .Fill()
            End With

            Return pList

        End Function

#End Region ' Get members

    End Class

End Namespace
