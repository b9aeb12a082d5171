' Extends the generated fundraising solicitor business object with moves-plan creation, end-date
' rules, lazily filled team and prospect lists, and dashboard figures read straight from the
' database. Most cached figures start at -1, meaning not loaded. A getter builds SQL from the
' solicitor's customer keys and org context, runs it through App.GetData and keeps the result
' until ResetSolicitorMetrics restores -1 for the counts, pipeline values and solicitor-linked
' sums. Setting EndDate deactivates matching goals and may raise an end-relationship question, and
' Validate then caps child end dates and may add a prospect team row. Setting the reassigned-to
' keys finds or adds the target solicitor record.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.Common
Imports CALNENIX.Common.Functions

Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable business object for one solicitor; it keeps the generated base properties and
    ''' overrides the ones that need lookups, caching or side effects on children.
    ''' </summary>
    <Serializable()> Public Class FundRaisingSolicitor
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingSolicitor

#Region "Variables "
        ''' <summary>
        ''' Donor-side totals of the solicitor's own giving, all time and year to date; both stay -1
        ''' until SetCreditData("DONOR") fills them from one query.
        ''' </summary>
        Private _SolicitorTotalDonations As Decimal = -1
        Private _SolicitorTotalDonationsYTD As Decimal = -1
        ''' <summary>
        ''' Cached sum of soft credits. _InvalidSoftCredit starts True so the first read of
        ''' SolicitorSoftCredits computes it, and changing SolicitorMasterCustomer marks it stale
        ''' again.
        ''' </summary>
        Private _SolicitorSoftCredits As Decimal
        Private _InvalidSoftCredit As Boolean = True
        ''' <summary>
        ''' Set on the first read of Prospects and Teams, so each collection is filled and its field
        ''' flags set once per instance.
        ''' </summary>
        Private _IsProspectsCollectionAccessed As Boolean
        Private _IsTeamssCollectionAccessed As Boolean
        ''' <summary>
        ''' Count and pipeline caches; a negative value means the query has not run or did not
        ''' return exactly one row, so the next read queries again.
        ''' </summary>
        Private _AssignedProspects As Long = -1
        Private _ActiveSolicitationPlans As Long = -1
        Private _SolicitationTasks As Long = -1
        Private _PlanActivitiesThisMonth As Long = -1
        Private _RawAmount As Decimal = -1
        Private _PipelineValue As Decimal = -1
        ''' <summary>
        ''' Sums of non-special credits where this customer is the order's solicitor, all time and
        ''' year to date, filled together by SetCreditData("SOLICITOR").
        ''' </summary>
        Private _DonationsLinkedToSolicitor As Decimal = -1
        Private _DonationsYTDLinkedToSolicitor As Decimal = -1
        ''' <summary>
        ''' Totals per special product type, held as Double. SetSpecialDonationData loads all five
        ''' in one query while any is still -1, and the getters convert them to Decimal.
        ''' </summary>
        Private _TotalInkindDonationsLinkedToSolicitor As Double = -1
        Private _TotalMemoDonationsLinkedToSolicitor As Double = -1
        Private _TotalStockDonationsLinkedToSolicitor As Double = -1
        Private _TotalAssetDonationsLinkedToSolicitor As Double = -1
        Private _TotalPlannedGivingDonationsLinkedToSolicitor As Double = -1

        ''' <summary>
        ''' Solicitor record that the reassigned-to keys resolve to; it is changed only through
        ''' SetReassignedSolicitor.
        ''' </summary>
        Private _ReassignedToSolicitor As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor = Nothing
#End Region


#Region " Constructors "

        ''' <summary>
        ''' Deserialization constructor needed by the Serializable attribute; the base restores the
        ''' state.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates the object inside a collection; the Row overload also loads its values from a
        ''' DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Adds a moves plan for a prospect built from a plan template and returns True only when
        ''' the plan was added. It fails with InvalidTemplateIssue when no template has the given
        ''' id, and with PlanAlreadyExistsIssue when MovePlans already reports a plan for this
        ''' prospect and template; in both cases nothing is added.
        ''' </summary>
        Public Overrides Function CreateMovesPlanForProspect(ByVal PlanTemplateId As Long, ByVal ProspectMasterId As String, ByVal ProspectSubId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean
            Dim oPlanTemplate As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplate = Nothing

            ' Both issues are asserted False first so an outcome left by an earlier call does not
            ' stay on the object.
            InvalidTemplateIssue.Assert(False, Me)
            PlanAlreadyExistsIssue.Assert(False, Me)

            'create moves plan from template 
            Dim oTemplates As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplates = CType(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingMovesPlanTemplates"), CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTemplates)
            ' A fresh collection filled for one template id; a count of zero means the id matched
            ' nothing.
            oTemplates.Fill(PlanTemplateId)

            If oTemplates.Count = 0 Then
                InvalidTemplateIssue.Assert(True, Me)
                Return False
            Else
                If MovePlans.PlanExistsForProspect(ProspectMasterId, ProspectSubId, PlanTemplateId, True) = False Then
                    Dim oMovePlan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
                    ' AddNew places the plan in this solicitor's MovePlans; the prospect, lead
                    ' volunteer, template and priority come from the arguments.
                    oMovePlan = MovePlans.AddNew
                    oMovePlan.MasterCustomerId = ProspectMasterId
                    oMovePlan.SubCustomerId = ProspectSubId
                    oMovePlan.LeadVolunteerMasterCustomerId = LeadVolunteerMasterId
                    oMovePlan.LeadVolunteerSubCustomerId = LeadVolunteerSubId
                    oMovePlan.FundRaisingMovesPlanTemplateId = PlanTemplateId
                    oMovePlan.PriorityRatingCode.Code = PriorityRatingCode
                    ' GetProspectInfo returns Nothing for an empty master id, a negative sub id,
                    ' or no matching customer. PrimarySearchGroup is then left unset.
                    Dim oProspect As CALNENIX.API.CustomerInfo.ICustomer = GetProspectInfo(ProspectMasterId, ProspectSubId)
                    If oProspect IsNot Nothing Then
                        oMovePlan.PrimarySearchGroup = oProspect.PrimarySearchGroup
                    End If
                    Return True
                Else
                    PlanAlreadyExistsIssue.Assert(True, Me)
                    Return False
                End If
            End If

        End Function
        ''' <summary>
        ''' Same flow as CreateMovesPlanForProspect but keyed by a moves plan type code instead of a
        ''' template, so there is no template lookup and only PlanAlreadyExistsIssue can be raised.
        ''' </summary>
        Public Overrides Function CreateAdHocPlanForProspect(ByVal MovesPlanType As String, ByVal ProspectMasterId As String, ByVal ProspectSubId As Integer, ByVal LeadVolunteerMasterId As String, ByVal LeadVolunteerSubId As Integer, ByVal PriorityRatingCode As String) As Boolean

            PlanAlreadyExistsIssue.Assert(False, Me)
            If MovePlans.PlanExistsForProspect(ProspectMasterId, ProspectSubId, MovesPlanType, True) = False Then
                Dim oMovePlan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan
                oMovePlan = MovePlans.AddNew
                oMovePlan.MasterCustomerId = ProspectMasterId
                oMovePlan.SubCustomerId = ProspectSubId
                oMovePlan.LeadVolunteerMasterCustomerId = LeadVolunteerMasterId
                oMovePlan.LeadVolunteerSubCustomerId = LeadVolunteerSubId
                ' The type code takes the place of the template id used by template-based plans.
                oMovePlan.MovesPlanType.Code = MovesPlanType
                oMovePlan.PriorityRatingCode.Code = PriorityRatingCode
                ' Copies the prospect's search group when GetProspectInfo finds the customer;
                ' otherwise the plan keeps its default.
                Dim oProspect As CALNENIX.API.CustomerInfo.ICustomer = GetProspectInfo(ProspectMasterId, ProspectSubId)
                If oProspect IsNot Nothing Then
                    oMovePlan.PrimarySearchGroup = oProspect.PrimarySearchGroup
                End If
                Return True
            Else
                PlanAlreadyExistsIssue.Assert(True, Me)
                Return False
            End If

        End Function

        ''' <summary>
        ''' Runs base validation, then checks the date range, pushes a valid changed EndDate down to
        ''' teams and goals, and makes sure a populated prospect has an open team record.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Dates are invalid only when an end date is set and the begin date is missing or
            ' later. Begin on the 10th and end on the 5th fails; begin and end on the same day
            ' passes; no end date passes.
            Dim bInvalidDates As Boolean = EndDate <> Nothing AndAlso (BeginDate = Nothing OrElse BeginDate > EndDate)
            InvalidStartDateIssue.Assert(bInvalidDates, Me)

            'do we need to set the EndDate on any child objects?... only when EndDate has changed, it is a valid date (prevents this when Close record is called), and it is after the StartDate
            If Not bInvalidDates AndAlso IsPropertyValueChanged("EndDate") Then
                ' Runs only when EndDate changed in this edit, so unrelated validations do not
                ' rewrite child end dates.
                SetChildEndDate()
            End If
            If ProspectMasterId.Length > 0 Then
                ' CreateSolicitorCustomerTeamRecord skips the add when a moves plan already made
                ' the team or when a team for the prospect is in effect today.
                CreateSolicitorCustomerTeamRecord()
            End If

        End Sub

        ''' <summary>
        ''' Setting a non-empty end date also changes goals, the active flag and the relationship
        ''' prompt; setting Nothing only clears the stored date and reactivates nothing.
        ''' </summary>
        Public Overrides Property EndDate As Date
            Get
                Return MyBase.EndDate
            End Get
            Set(value As Date)
                MyBase.EndDate = value

                'When an end date is set, deactivate the goals that share the solicitor's begin date
                If value <> Nothing Then
                    For Each oGoal As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal In Goals
                        ' Goals that start on any other day keep their flag.
                        If oGoal.BeginDate = BeginDate Then
                            oGoal.ActiveFlag = False
                        End If
                    Next
                    ' A future end date leaves the solicitor active; an end date of today or
                    ' earlier clears ActiveFlag.
                    If value <= App.ServerDateTime.Date Then
                        ActiveFlag = False
                    End If
                    ' May add a question issue asking whether to end the prospect relationships;
                    ' EndProspectRelationship decides when.
                    EndProspectRelationship()
                End If

            End Set
        End Property
        ''' <summary>
        ''' Overriden to disallow deleting a FundRaisingSolicitor that has goals, teams or credits
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get
                ' Starts from the base answer; a new, unsaved object skips the child check, so its
                ' result is the base value alone.
                CanDelete = MyBase.CanDelete

                If Not IsNewObjectFlag Then
                    If Goals.Count > 0 OrElse FundRaisingCustomerSolicitorTeams.Count > 0 OrElse FundRaisingCredits.Count > 0 Then
                        Return False
                    End If

                End If
            End Get
        End Property

        Public Overrides Property SolicitorMasterCustomer As String
            Get
                Return MyBase.SolicitorMasterCustomer
            End Get
            Set(ByVal value As String)
                MyBase.SolicitorMasterCustomer = value
                ' The soft credit total belongs to the old customer key, so it is marked stale and
                ' recomputed on the next read.
                _InvalidSoftCredit = True
            End Set
        End Property
        ''' <summary>
        ''' Sum of the soft credits of this solicitor
        ''' </summary>
        Public Overrides ReadOnly Property SolicitorSoftCredits As Decimal
            Get
                ' Recomputes from FundRaisingCredits only when stale, then keeps the value until
                ' the master customer changes.
                If _InvalidSoftCredit Then
                    _SolicitorSoftCredits = GetSoftCredits()
                    _InvalidSoftCredit = False
                End If
                Return _SolicitorSoftCredits
            End Get
        End Property
        ''' <summary>
        ''' Collects tasks from every plan in ProspectPlans into a new task collection, keeping
        ''' those that pass both optional filters. blnValidTask set True means the task is left out.
        ''' An empty or Nothing status and a Nothing date each switch their filter off.
        ''' </summary>
        Public Overrides Function TasksForSolicitor(ByVal TaskStatus As String, ByVal ProjectedCompletionDate As Date) As IFundRaisingProspectMovesPlanTasks
            Dim blnValidTask As Boolean = False
            TasksForSolicitor = CType(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingProspectMovesPlanTasks"), IFundRaisingProspectMovesPlanTasks)
            For Each oPlan As FundRaisingProspectMovesPlan In ProspectPlans

                For i As Short = 0 To oPlan.Tasks.Count - 1
                    blnValidTask = False
                    ' Status filter: a task whose status string differs from TaskStatus is left
                    ' out; String.CompareTo compares by culture rules.
                    If TaskStatus IsNot Nothing AndAlso TaskStatus.Length > 0 Then
                        If oPlan.Tasks.Item(i).TaskStatusCodeString.CompareTo(TaskStatus) <> 0 Then
                            blnValidTask = True
                        End If
                    End If

                    ' Date filter: a task with no projected date, or one later than the given
                    ' date, is left out. With a date of the 15th, a task due the 15th stays and
                    ' one due the 16th is dropped.
                    If ProjectedCompletionDate <> Nothing Then
                        If oPlan.Tasks.Item(i).ProjectedCompletionDate > ProjectedCompletionDate OrElse oPlan.Tasks.Item(i).ProjectedCompletionDate = Nothing Then
                            blnValidTask = True
                        End If
                    End If
                    ' Only tasks that neither filter excluded go into the returned collection.
                    If blnValidTask = False Then
                        TasksForSolicitor.Add(oPlan.Tasks.Item(i))
                    End If
                Next
            Next
        End Function

        ''' <summary>
        ''' On first read fills the base Teams with rows that have no prospect customer, then makes
        ''' Team required and editable and the customer keys read-only; later reads return the
        ''' filled collection as it is.
        ''' </summary>
        Public Overrides ReadOnly Property Teams As IFundRaisingCustomerSolicitorTeams
            Get
                If Not _IsTeamssCollectionAccessed Then
                    _IsTeamssCollectionAccessed = True
                    ' GetFilterLink("Teams") adds MASTER_CUSTOMER_ID IS NULL, separating pure team
                    ' rows from prospect rows in the same table.
                    MyBase.Teams.Fill(False, GetFilterLink("Teams"), False, False)
                    For Each oCustomerSolicitorTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam In MyBase.Teams
                        oCustomerSolicitorTeam.Required("Team") = True
                        oCustomerSolicitorTeam.ReadOnly("MasterCustomerId") = True
                        oCustomerSolicitorTeam.ReadOnly("SubCustomerId") = True
                        oCustomerSolicitorTeam.ReadOnly("Team") = False
                    Next
                End If
                Return MyBase.Teams
            End Get
        End Property

        ''' <summary>
        ''' Mirror of Teams over the same table: the first read fills rows that do have a prospect
        ''' customer, with the customer keys required and editable and Team read-only.
        ''' </summary>
        Public Overrides ReadOnly Property Prospects As IFundRaisingCustomerSolicitorTeams
            Get
                If Not _IsProspectsCollectionAccessed Then
                    _IsProspectsCollectionAccessed = True
                    MyBase.Prospects.Fill(False, GetFilterLink("Prospects"), False, False)
                    For Each oCustomerSolicitorTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam In MyBase.Prospects
                        oCustomerSolicitorTeam.Required("MasterCustomerId") = True
                        oCustomerSolicitorTeam.Required("SubCustomerId") = True
                        oCustomerSolicitorTeam.ReadOnly("MasterCustomerId") = False
                        oCustomerSolicitorTeam.ReadOnly("SubCustomerId") = False
                        oCustomerSolicitorTeam.ReadOnly("Team") = True
                    Next

                End If
                Return MyBase.Prospects
            End Get
        End Property
        ''' <summary>
        ''' SetReadOnly runs after the base load so the locks on BeginDate and EndDate reflect the
        ''' loaded teams and goals.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            SetReadOnly()
        End Sub

        ''' <summary>
        ''' Counts prospect rows in the solicitor team table for this solicitor in the current org
        ''' and unit whose end date is empty or not before today. The DATEADD/DATEDIFF pair
        ''' truncates the current time to midnight, so a row ending today still counts.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfAssignedProspects As Long
            Get
                If _AssignedProspects < 0 Then
                    Dim sb As New System.Text.StringBuilder
                    With sb
                        .Append("SELECT count(1) FROM FND_CUSTOMER_SOLICITOR_TEAM WHERE SOLICITOR_MAST_CUST=")
                        .Append(QuoteString(SolicitorMasterCustomer))
                        .Append(" AND SOLICITOR_SUB_CUST= ")
                        .Append(SolicitorSubCustomer.ToString)
                        .Append(" AND ORG_ID = ")
                        .Append(QuoteString(BusinessContext.OrgId))
                        .Append(" AND ORG_UNIT_ID = ")
                        .Append(QuoteString(BusinessContext.OrgUnitId))
                        .Append("  AND MASTER_CUSTOMER_ID IS NOT NULL")
                        .Append(" AND (END_DATE IS NULL OR END_DATE >= DATEADD(DAY, 0, DATEDIFF(DAY,0,CURRENT_TIMESTAMP))) ")
                    End With

                    Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
                    Dim ds As DataSet = oResultSet.Unpack()
                    ' The value is cached only when exactly one table with one row comes back;
                    ' otherwise the field stays -1 and the next read queries again.
                    If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then
                        ' The request above names its table T1, so the lookup by name finds the
                        ' result.
                        _AssignedProspects = CLng(ds.Tables("T1").Rows(0).Item(0))
                    End If

                End If
                Return _AssignedProspects
            End Get
        End Property

        ''' <summary>
        ''' Counts tasks with a non-null TASK_NAME across all moves plans of this solicitor, since
        ''' count of a column skips NULLs. Unlike the other counts, this query has no org or unit
        ''' filter. The result is kept in a Long field until ResetSolicitorMetrics.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfTasks As Integer
            Get
                ''count of tasks for plans tied to this solicitor 
                If _SolicitationTasks < 0 Then
                    Dim sb As New System.Text.StringBuilder
                    With sb
                        .Append("select count(TASK_NAME) from fnd_prospect_moves_plan_task WHERE FND_PROSPECT_MOVES_PLAN_ID in")
                        .Append(" (select FND_PROSPECT_MOVES_PLAN_ID from fnd_prospect_moves_plan where")
                        .Append(" solicitor_mast_cust_id = ")
                        .Append(QuoteString(SolicitorMasterCustomer))
                        .Append(" AND SOLICITOR_SUB_CUST_ID= ")
                        .Append(SolicitorSubCustomer.ToString)
                        .Append(")")
                    End With

                    Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
                    Dim ds As DataSet = oResultSet.Unpack()
                    If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then _SolicitationTasks = CLng(ds.Tables("T1").Rows(0).Item(0))
                End If
                Return _SolicitationTasks
            End Get
        End Property
        ''' <summary>
        ''' Counts this solicitor's plans in the current org and unit whose status does not end in
        ''' SUCCESSFUL. The pattern '%SUCCESSFUL' matches both SUCCESSFUL and UNSUCCESSFUL, so one
        ''' NOT LIKE drops both outcomes; a row with a NULL status is not counted either, since NOT
        ''' LIKE on NULL is not true.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfActiveSolicitationPlans As Long
            Get
                ''getting complete presumes Success/Unsuccessful
                If _ActiveSolicitationPlans < 0 Then
                    Dim sb As New System.Text.StringBuilder
                    With sb
                        .Append("SELECT count( FND_PROSPECT_MOVES_PLAN_ID) FROM FND_PROSPECT_MOVES_PLAN WHERE SOLICITOR_MAST_CUST_ID=")
                        .Append(QuoteString(SolicitorMasterCustomer))
                        .Append(" AND SOLICITOR_SUB_CUST_ID= ")
                        .Append(SolicitorSubCustomer.ToString)
                        .Append(" AND MOVES_PLAN_STATUS_CODE NOT LIKE '%SUCCESSFUL' ")
                        .Append(" AND ORG_ID = ")
                        .Append(QuoteString(BusinessContext.OrgId))
                        .Append(" AND ORG_UNIT_ID = ")
                        .Append(QuoteString(BusinessContext.OrgUnitId))

                    End With

                    Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
                    Dim ds As DataSet = oResultSet.Unpack()
                    If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then _ActiveSolicitationPlans = CLng(ds.Tables("T1").Rows(0).Item(0))

                End If
                Return _ActiveSolicitationPlans

            End Get
        End Property
        ''' <summary>
        ''' Counts this month's fundraising moves-plan activities for the solicitor's prospects. The
        ''' CTE keeps prospects that have a plan under this solicitor and a matching team row open
        ''' today in the current org and unit; the outer query counts CUS_ACTIVITY rows for those
        ''' prospects with topic FUNDRAISING_MOVES_PLAN.
        ''' </summary>
        Public Overrides ReadOnly Property NumberOfPlanActivitiesThisMonth As Long
            Get
                If _PlanActivitiesThisMonth < 0 Then
                    Dim sb As New System.Text.StringBuilder
                    With sb
                        ' The leading semicolon ends any earlier statement, which SQL Server
                        ' requires before a WITH clause.
                        .Append(";WITH PROSPECT_PLAN_CTE AS ")
                        .Append("(" & vbTab)
                        ' WITH (NOLOCK) reads without taking shared locks, so the count can
                        ' include uncommitted rows.
                        .Append("    SELECT FPMP.ORG_ID,FPMP.ORG_UNIT_ID,FPMP.MASTER_CUSTOMER_ID,FPMP.SUB_CUSTOMER_ID FROM FND_PROSPECT_MOVES_PLAN FPMP WITH (NOLOCK)  ")
                        .Append("    INNER JOIN FND_CUSTOMER_SOLICITOR_TEAM FCST WITH (NOLOCK) ON FCST.SOLICITOR_MAST_CUST = FPMP.SOLICITOR_MAST_CUST_ID AND  FCST.SOLICITOR_SUB_CUST = FPMP.SOLICITOR_SUB_CUST_ID ")
                        .Append("                        AND   FCST.MASTER_CUSTOMER_ID = FPMP.MASTER_CUSTOMER_ID AND  FCST.SUB_CUSTOMER_ID = FPMP.SUB_CUSTOMER_ID ")
                        .Append("    WHERE SOLICITOR_MAST_CUST= ")
                        .Append(QuoteString(SolicitorMasterCustomer))
                        .Append("            AND SOLICITOR_SUB_CUST=  ")
                        .Append(SolicitorSubCustomer.ToString)
                        .Append("            AND FPMP.ORG_ID =  ")
                        .Append(QuoteString(BusinessContext.OrgId))
                        .Append("            AND FPMP.ORG_UNIT_ID = ")
                        .Append(QuoteString(BusinessContext.OrgUnitId))
                        .Append("            AND (END_DATE IS NULL OR END_DATE >= DATEADD(DAY, 0, DATEDIFF(DAY,0,CURRENT_TIMESTAMP))) ")
                        .Append(")")
                        .Append("SELECT COUNT(1) FROM CUS_ACTIVITY CA WITH (NOLOCK) INNER JOIN PROSPECT_PLAN_CTE ON CA.ORG_ID = PROSPECT_PLAN_CTE.ORG_ID ")
                        .Append("    AND CA.ORG_UNIT_ID = PROSPECT_PLAN_CTE.ORG_UNIT_ID ")
                        .Append("    AND CA.MASTER_CUSTOMER_ID = PROSPECT_PLAN_CTE.MASTER_CUSTOMER_ID ")
                        .Append("    AND CA.SUB_CUSTOMER_ID = PROSPECT_PLAN_CTE.SUB_CUSTOMER_ID ")
                        .Append("    WHERE CA.CALL_TOPIC_CODE = 'FUNDRAISING_MOVES_PLAN' ")
                        ' Month and year are both compared so the same month of an earlier year is
                        ' not counted.
                        .Append("    AND MONTH(ACTIVITY_DATE) = MONTH(GETDATE()) ")
                        .Append("    AND YEAR(ACTIVITY_DATE) = YEAR(GETDATE()) ")
                    End With
                    Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
                    Dim ds As DataSet = oResultSet.Unpack()
                    If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then _PlanActivitiesThisMonth = CLng(ds.Tables("T1").Rows(0).Item(0))

                End If
                Return _PlanActivitiesThisMonth
            End Get
        End Property
        ''' <summary>
        ''' ISNULL turns an empty sum into 0, so a solicitor with no pending plans caches 0 instead
        ''' of leaving -1 and querying on every read.
        ''' </summary>
        Public Overrides ReadOnly Property RawPipelineValue As Decimal
            Get
                ' get the sum of goal amounts for moves plans that are in Pending status
                If _RawAmount < 0 Then
                    Dim sb As New System.Text.StringBuilder
                    With sb
                        .Append("SELECT isnull(sum(GIFT_GOAL_AMOUNT),0) FROM FND_PROSPECT_MOVES_PLAN WHERE SOLICITOR_MAST_CUST_ID=")
                        .Append(QuoteString(SolicitorMasterCustomer))
                        .Append(" AND SOLICITOR_SUB_CUST_ID= ")
                        .Append(SolicitorSubCustomer.ToString)
                        .Append(" AND MOVES_PLAN_STATUS_CODE ='PENDING' ")
                        .Append(" AND ORG_ID = ")
                        .Append(QuoteString(BusinessContext.OrgId))
                        .Append(" AND ORG_UNIT_ID = ")
                        .Append(QuoteString(BusinessContext.OrgUnitId))
                    End With

                    Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
                    Dim ds As DataSet = oResultSet.Unpack()
                    If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then _RawAmount = CDec(ds.Tables("T1").Rows(0).Item(0))
                End If
                Return _RawAmount
            End Get
        End Property
        ''' <summary>
        ''' Each pending plan adds its GIFT_GOAL_AMOUNT times its stage's PIPELINE_PCT as stored,
        ''' matched on stage code and plan type. Two plans of 1000 and 2000 with stored percentages
        ''' 0.5 and 0.1 give 700. A plan with no matching stage row drops out of the join.
        ''' </summary>
        Public Overrides ReadOnly Property WeightedPipelineValue As Decimal
            Get
                ''weighted val is calculated as goal amount * percentage specified by stage for move.
                If _PipelineValue < 0 Then
                    Dim sb As New System.Text.StringBuilder
                    With sb
                        .Append("SELECT isnull(SUM(S.PIPELINE_PCT*P.GIFT_GOAL_AMOUNT),0) FROM FND_PROSPECT_MOVES_PLAN P ,FND_MOVES_PLAN_TYPE_STAGE S WHERE SOLICITOR_MAST_CUST_ID=")
                        .Append(QuoteString(SolicitorMasterCustomer))
                        .Append("AND SOLICITOR_SUB_CUST_ID=")
                        .Append(SolicitorSubCustomer.ToString)
                        .Append(" AND S.MOVES_STAGE_CODE = P.MOVES_STAGE_CODE")
                        .Append(" AND S.MOVES_PLAN_TYPE = P.MOVES_PLAN_TYPE")
                        .Append(" AND P.MOVES_PLAN_STATUS_CODE ='PENDING'")
                        .Append(" AND P.ORG_ID = ")
                        .Append(QuoteString(BusinessContext.OrgId))
                        .Append(" AND P.ORG_UNIT_ID = ")
                        .Append(QuoteString(BusinessContext.OrgUnitId))
                    End With

                    Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
                    Dim ds As DataSet = oResultSet.Unpack()
                    If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then _PipelineValue = CDec(ds.Tables("T1").Rows(0).Item(0))
                End If
                Return _PipelineValue
            End Get
        End Property

        ''' <summary>
        ''' Each of the five special-type getters calls SetSpecialDonationData, which queries once
        ''' for all five while any is -1 and does nothing afterwards.
        ''' </summary>
        Public Overrides ReadOnly Property TotalInkindDonationsLinkedToSolicitor() As Decimal
            Get
                SetSpecialDonationData()
                Return CDec(_TotalInkindDonationsLinkedToSolicitor)
            End Get
        End Property

        Public Overrides ReadOnly Property TotalMemoDonationsLinkedToSolicitor() As Decimal
            Get
                SetSpecialDonationData()
                Return CDec(_TotalMemoDonationsLinkedToSolicitor)
            End Get
        End Property

        Public Overrides ReadOnly Property TotalStockDonationsLinkedToSolicitor() As Decimal
            Get
                SetSpecialDonationData()
                Return CDec(_TotalStockDonationsLinkedToSolicitor)
            End Get
        End Property

        Public Overrides ReadOnly Property TotalAssetDonationsLinkedToSolicitor() As Decimal
            Get
                SetSpecialDonationData()
                Return CDec(_TotalAssetDonationsLinkedToSolicitor)
            End Get
        End Property

        Public Overrides ReadOnly Property TotalPlannedGivingDonationsLinkedToSolicitor() As Decimal
            Get
                SetSpecialDonationData()
                Return CDec(_TotalPlannedGivingDonationsLinkedToSolicitor)
            End Get
        End Property

        ''' <summary>
        ''' SOLICITOR mode sums credits where this customer is recorded as the solicitor; this
        ''' getter and the YTD one share one query and one cache.
        ''' </summary>
        Public Overrides ReadOnly Property TotalDonationsLinkedToSolicitor() As Decimal
            Get
                SetCreditData("SOLICITOR")
                Return _DonationsLinkedToSolicitor
            End Get
        End Property

        Public Overrides ReadOnly Property TotalDonationsYTDLinkedToSolicitor() As Decimal
            Get
                SetCreditData("SOLICITOR")
                Return _DonationsYTDLinkedToSolicitor
            End Get
        End Property

        ''' <summary>
        ''' DONOR mode sums credits where the solicitor's own customer keys are the donor, so it
        ''' measures the solicitor's personal giving.
        ''' </summary>
        Public Overrides ReadOnly Property SolicitorTotalDonations() As Decimal
            Get
                SetCreditData("DONOR")
                Return _SolicitorTotalDonations
            End Get
        End Property

        Public Overrides ReadOnly Property SolicitorTotalDonationsYTD() As Decimal
            Get
                SetCreditData("DONOR")
                Return _SolicitorTotalDonationsYTD
            End Get
        End Property

        ''' <summary>
        ''' Setting the master id alone does not load the prospect; set ProspectMasterID first and
        ''' then ProspectSubId, whose setter loads FundRaisingCustomer.
        ''' </summary>
        Public Overrides Property ProspectMasterID As String
            Get
                Return MyBase.ProspectMasterID
            End Get
            Set(ByVal value As String)
                MyBase.ProspectMasterID = value
            End Set
        End Property

        Public Overrides Property ProspectSubId As Integer
            Get
                Return MyBase.ProspectSubId
            End Get
            Set(ByVal value As Integer)
                MyBase.ProspectSubId = value
                ' PopulateProspectInfo runs only when a master id is already present.
                If ProspectMasterId.Length > 0 Then PopulateProspectInfo()
            End Set
        End Property

        ''' <summary>
        ''' Read-only view of the solicitor resolved from the reassigned-to keys; it stays Nothing
        ''' until a key setter resolves one and returns to Nothing when the master key is emptied.
        ''' </summary>
        Public Overrides ReadOnly Property ReassignedToSolicitor As IFundRaisingSolicitor
            Get
                Return _ReassignedToSolicitor
            End Get
        End Property
        Public Overrides Property ReassignedToSolicitorMasterCustomer As String
            Get
                Return MyBase.ReassignedToSolicitorMasterCustomer
            End Get
            Set(ByVal value As String)
                ' Both key setters call GetReassignedSolicitor, which resolves against the pair of
                ' keys as it stands after this assignment.
                MyBase.ReassignedToSolicitorMasterCustomer = value
                GetReassignedSolicitor()
            End Set
        End Property

        Public Overrides Property ReassignedToSolicitorSubCustomer As Integer
            Get
                Return MyBase.ReassignedToSolicitorSubCustomer
            End Get
            Set(ByVal value As Integer)
                MyBase.ReassignedToSolicitorSubCustomer = value
                GetReassignedSolicitor()
            End Set
        End Property

        ''' <summary>
        ''' Returns True when the prospect list holds a team for this customer that has no end date
        ''' or ends today or later; an empty list returns False at once.
        ''' </summary>
        Public Overrides Function ProspectExists(MasterCustomerId As String, SubCustomerId As Integer, BeginDate As Date) As Boolean
            ' only check the date conditions if there are existing teams (see FPC-3383)
            If Prospects.Count = 0 Then Return False

            Dim oTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
            Dim htFilter As New Collections.Specialized.ListDictionary
            htFilter.Add("MasterCustomerId", MasterCustomerId)
            htFilter.Add("SubCustomerId", SubCustomerId)
            ' get teams for the requested customer
            Dim oTeams As CALNENIX.API.Core.IBusinessObject() = Prospects.FindAll(htFilter)
            ' see if any of the teams is still open
            For Each oTeam In oTeams
                ' A team with an end date counts only while that date is not before today: one
                ' ending today counts, one that ended yesterday does not.
                If oTeam.EndDate <> Nothing Then
                    ' exclude teams which ended before today
                    If oTeam.EndDate >= [Global].ServerDateTime.Date Then Return True
                Else
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' Builds and fills a new Customers collection filtered by both ids on each call and
        ''' returns its first item.
        ''' </summary>
        Public Overrides Function GetProspectInfo(ByVal pMasterCustomerId As String, ByVal pSubCustomerId As Integer) As CALNENIX.API.CustomerInfo.ICustomer
            Dim oCustomer As CALNENIX.API.CustomerInfo.ICustomer = Nothing
            Dim oCustomers As CALNENIX.API.CustomerInfo.ICustomers = Nothing

            If pMasterCustomerId.Length > 0 AndAlso pSubCustomerId >= 0 Then
                oCustomers = DirectCast(GetCollection(NamespaceEnum.CustomerInfo, "Customers"), CALNENIX.API.CustomerInfo.ICustomers)
                With oCustomers
                    .Filter.Add("MasterCustomerId", pMasterCustomerId)
                    .Filter.Add("SubCustomerId", pSubCustomerId)
                    .Fill()
                    If .Count > 0 Then oCustomer = oCustomers(0)
                End With
            End If
            Return oCustomer

        End Function

        ''' <summary>
        ''' Puts the counts, pipeline values and solicitor-linked sums back to -1 so their next
        ''' reads query again. Donor totals, special-type totals and the soft credit cache are not
        ''' touched and keep their values.
        ''' </summary>
        Public Overrides Sub ResetSolicitorMetrics()
            _AssignedProspects = -1
            _ActiveSolicitationPlans = -1
            _SolicitationTasks = -1
            _PlanActivitiesThisMonth = -1
            _RawAmount = -1
            _PipelineValue = -1
            _DonationsLinkedToSolicitor = -1
            _DonationsYTDLinkedToSolicitor = -1
        End Sub
#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Populates special donation type data
        ''' </summary>
        ''' <remarks>Looks for the field values for double fields. -1 means not set yet.</remarks>
        Private Sub SetSpecialDonationData()

            ' Runs the query while any of the five totals is still -1; once all are loaded it does
            ' nothing.
            If _TotalInkindDonationsLinkedToSolicitor = -1 OrElse _TotalMemoDonationsLinkedToSolicitor = -1 OrElse _
                _TotalStockDonationsLinkedToSolicitor = -1 OrElse _TotalAssetDonationsLinkedToSolicitor = -1 OrElse _
                _TotalPlannedGivingDonationsLinkedToSolicitor = -1 Then


                ' One row of five conditional sums over active (LINE_STATUS_CODE 'A') fundraising
                ' order lines of the special product types, limited to this solicitor and the
                ' object's org and unit. Each CASE adds BASE_TOTAL_AMOUNT only to its own type's
                ' column: an INKIND line of 40 and a STOCK line of 60 give 40 and 60 there and 0
                ' elsewhere.
                Dim sb As New Text.StringBuilder
                sb.Append("SELECT ISNULL(SUM(CASE PRODUCT_TYPE_CODE when 'INKIND' then BASE_TOTAL_AMOUNT else 0 end),0) INKIND_DONATION")
                sb.Append(", ISNULL(SUM(CASE PRODUCT_TYPE_CODE when 'MEMO' then BASE_TOTAL_AMOUNT else 0 end),0) MEMO_DONATION")
                sb.Append(", ISNULL(SUM(CASE PRODUCT_TYPE_CODE when 'ASSET' then BASE_TOTAL_AMOUNT else 0 end),0) ASSET_DONATION")
                sb.Append(", ISNULL(SUM(CASE PRODUCT_TYPE_CODE when 'STOCK' then BASE_TOTAL_AMOUNT else 0 end),0) STOCK_DONATION")
                sb.Append(", ISNULL(SUM(CASE PRODUCT_TYPE_CODE when 'PLANNEDGIVING' then BASE_TOTAL_AMOUNT else 0 end),0) PLANNEDGIVING_DONATION")
                sb.Append(" FROM ORDER_DETAIL WHERE SUBSYSTEM='FND' AND LINE_STATUS_CODE='A' AND PRODUCT_TYPE_CODE IN('ASSET','INKIND','MEMO','STOCK','PLANNEDGIVING')")

                sb.AppendFormat(" AND SOLICITOR_MAST_CUST={0} AND SOLICITOR_SUB_CUST={1}", Functions.QuoteString(SolicitorMasterCustomer), SolicitorSubCustomer)
                sb.AppendFormat(" AND ORG_ID={0} AND ORG_UNIT_ID={1}", Functions.QuoteString(OrganizationId), Functions.QuoteString(OrganizationUnitId))

                Dim oSelectRequest As New CALNENIX.DataAccess.SimpleRequest("Credits", sb.ToString, Nothing)

                ' Returns Nothing when the query failed, leaving the totals at -1 so the next
                ' getter call tries again.
                Dim dt As DataTable = ReturnDataTableQuery(oSelectRequest)

                If dt IsNot Nothing AndAlso dt.Rows(0) IsNot Nothing Then

                    _TotalInkindDonationsLinkedToSolicitor = 0
                    _TotalMemoDonationsLinkedToSolicitor = 0
                    _TotalStockDonationsLinkedToSolicitor = 0
                    _TotalAssetDonationsLinkedToSolicitor = 0

                    If Not IsDBNull(dt.Rows(0)("INKIND_DONATION")) Then
                        _TotalInkindDonationsLinkedToSolicitor = CDbl(dt.Rows(0)("INKIND_DONATION"))
                    End If
                    If Not IsDBNull(dt.Rows(0)("MEMO_DONATION")) Then
                        _TotalMemoDonationsLinkedToSolicitor = CDbl(dt.Rows(0)("MEMO_DONATION"))
                    End If
                    If Not IsDBNull(dt.Rows(0)("ASSET_DONATION")) Then
                        _TotalAssetDonationsLinkedToSolicitor = CDbl(dt.Rows(0)("ASSET_DONATION"))
                    End If
                    If Not IsDBNull(dt.Rows(0)("STOCK_DONATION")) Then
                        _TotalStockDonationsLinkedToSolicitor = CDbl(dt.Rows(0)("STOCK_DONATION"))
                    End If
                    If Not IsDBNull(dt.Rows(0)("PLANNEDGIVING_DONATION")) Then
                        _TotalPlannedGivingDonationsLinkedToSolicitor = CDbl(dt.Rows(0)("PLANNEDGIVING_DONATION"))
                    End If

                End If

            End If

        End Sub

        ''' <summary>
        ''' Loads either the solicitor-linked pair or the donor pair of totals. The type is
        ''' lowercased and compared with solicitor or donor; each mode returns early when its
        ''' non-YTD field is already loaded, since both fields of a pair are written together.
        ''' </summary>
        Private Sub SetCreditData(ByVal strType As String)

            If Utilities.StringsEqual(strType.ToLower, "solicitor") Then
                If _DonationsLinkedToSolicitor > -1 Then
                    Exit Sub
                End If
            ElseIf Utilities.StringsEqual(strType.ToLower, "donor") Then
                If _SolicitorTotalDonations > -1 Then
                    Exit Sub
                End If
            End If


            ' The inner select tags each non-special credit with a YTD amount equal to its amount
            ' when ORDER_DATE falls on or after January 1 of the current year, else 0; the outer
            ' select sums both columns. Credits of 100 last year and 50 this year give 150 and 50.
            ' The text ends in AND, finished by the mode's condition and the derived-table alias.
            Dim strMarkerStatement As String = String.Format("SELECT ISNULL(SUM(BASE_TOTAL_AMOUNT),0), ISNULL(SUM(BASE_TOTAL_AMOUNT_YTD),0) " _
                        & "FROM( SELECT BASE_TOTAL_AMOUNT,CASE WHEN ORDER_DATE>=CONVERT(DATETIME ,'01/01/'+ CAST(YEAR(GETDATE()) AS VARCHAR)) THEN BASE_TOTAL_AMOUNT ELSE 0 END BASE_TOTAL_AMOUNT_YTD " _
                        & "FROM FND_CREDIT_VW WHERE PRODUCT_TYPE_CODE NOT IN('ASSET','INKIND','MEMO','STOCK','PLANNEDGIVING') AND ORG_ID={0} AND ORG_UNIT_ID={1} AND ",
                               Functions.QuoteString(OrganizationId), Functions.QuoteString(OrganizationUnitId))

            ' determine if we have a SOLICITOR or DONOR request
            If Utilities.StringsEqual(strType.ToLower, "solicitor") Then
                ' Solicitor mode matches the order's solicitor columns to this solicitor's keys.
                strMarkerStatement = String.Format("{0} SOLICITOR_MAST_CUST={1} AND SOLICITOR_SUB_CUST={2}) A", strMarkerStatement, Functions.QuoteString(SolicitorMasterCustomer), SolicitorSubCustomer)
            ElseIf Utilities.StringsEqual(strType.ToLower, "donor") Then
                ' Donor mode matches the credit's own customer columns to the solicitor keys, so
                ' it measures what the solicitor gave.
                strMarkerStatement = String.Format("{0} MASTER_CUSTOMER_ID={1} AND SUB_CUSTOMER_ID={2}) A", strMarkerStatement, Functions.QuoteString(SolicitorMasterCustomer), SolicitorSubCustomer)
            End If



            Dim oSelectRequest As New CALNENIX.DataAccess.SimpleRequest("Credits", strMarkerStatement, Nothing)

            Dim dt As DataTable = ReturnDataTableQuery(oSelectRequest)

            ' we have a DT of credits, build end result

            If Utilities.StringsEqual(strType.ToLower, "solicitor") Then
                ' Both fields are zeroed first so a DBNull column leaves 0, which also marks the
                ' pair as loaded for the early exit.
                If dt IsNot Nothing AndAlso dt.Rows(0) IsNot Nothing Then
                    _DonationsLinkedToSolicitor = 0
                    _DonationsYTDLinkedToSolicitor = 0
                    If Not IsDBNull(dt.Rows(0)(0)) Then
                        _DonationsLinkedToSolicitor = CDec(dt.Rows(0)(0))
                    End If
                    If Not IsDBNull(dt.Rows(0)(1)) Then
                        _DonationsYTDLinkedToSolicitor = CDec(dt.Rows(0)(1))
                    End If
                End If
            ElseIf Utilities.StringsEqual(strType.ToLower, "donor") Then
                If dt IsNot Nothing AndAlso dt.Rows(0) IsNot Nothing Then
                    _SolicitorTotalDonations = 0
                    _SolicitorTotalDonationsYTD = 0
                    If Not IsDBNull(dt.Rows(0)(0)) Then
                        _SolicitorTotalDonations = CDec(dt.Rows(0)(0))
                    End If
                    If Not IsDBNull(dt.Rows(0)(1)) Then
                        _SolicitorTotalDonationsYTD = CDec(dt.Rows(0)(1))
                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Runs the request and returns the first table of the unpacked DataSet. A failure in the
        ''' call or unpack is added to ValidationIssues as an SQLValidationIssue carrying the
        ''' message and this type's name, and Nothing is returned, so callers keep their -1 markers.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As System.Data.DataTable

            Dim oResultSet As IResultSet = Nothing
            Dim oDS As DataSet = Nothing
            Try
                oResultSet = App.GetData(pSelectRequest)
                oDS = oResultSet.Unpack()
            Catch ex As Exception
                ValidationIssues.Add(New SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))
            Finally
                If Not pSelectRequest Is Nothing Then
                    pSelectRequest = Nothing
                End If
            End Try
            If Not oDS Is Nothing AndAlso Not oDS.Tables(0) Is Nothing Then Return oDS.Tables(0)

            Return Nothing

        End Function

        ''' <summary>
        ''' Adds an open team row for the current prospect unless a moves plan already made one or a
        ''' team for the prospect is in effect today.
        ''' </summary>
        Public Overrides Sub CreateSolicitorCustomerTeamRecord()
            ' don't create a teams record if the prospect is not populated (during Fill())
            If ProspectMasterId.Length > 0 Then
                ' only add a team record at this level if it wasn't already created via moves plan
                If TeamRecordAlreadyCreatedFromMovesPlan() Then
                    Exit Sub
                End If
                ' fill the collection if it is not already filled
                Teams.Fill(False, True, True)
                Dim oTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
                If Teams.Count > 0 Then
                    ' Candidates are matched on ProspectMasterId alone; the sub id is not
                    ' compared.
                    Dim oTeams As CALNENIX.API.Core.IBusinessObject() = Teams.FindAll("MasterCustomerId", ProspectMasterId)
                    For Each oTeam In oTeams
                        If oTeam.BeginDate.Date <= App.ServerDateTime.Date Then
                            ' Valid records include those that match the filter AND
                            '       have an effective start date in the past AND 
                            '                   (have NO end date OR have an end date in the future)
                            If oTeam.EndDate = Nothing OrElse oTeam.EndDate.Date >= App.ServerDateTime.Date Then
                                ' found valid team record, exit
                                Exit Sub
                            End If
                        End If
                    Next

                End If

                ' Reached when no matching team is in effect today: a team starting tomorrow or
                ' one that ended yesterday does not stop the add. The new row begins today and is
                ' active.
                oTeam = Teams.AddNew
                With oTeam
                    .MasterCustomerId = ProspectMasterId
                    .SubCustomerId = ProspectSubId
                    .BeginDate = App.ServerDateTime.Date
                    .ActiveFlag = True
                End With
            End If

        End Sub
        ''' <summary>
        ''' True when MovePlans holds a plan for the prospect's master id whose SolicitorTeams
        ''' already holds a team for that id. FindObject yields one plan, so only that plan's teams
        ''' are looked at.
        ''' </summary>
        Private Function TeamRecordAlreadyCreatedFromMovesPlan() As Boolean
            If MovePlans.Count > 0 Then
                Dim oPlan As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan = DirectCast(MovePlans.FindObject("MasterCustomerId", ProspectMasterId), CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlan)
                If oPlan IsNot Nothing Then
                    If oPlan.SolicitorTeams.Count > 0 Then
                        Dim oTeamRecord As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam = DirectCast(oPlan.SolicitorTeams.FindObject("MasterCustomerId", ProspectMasterId), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam)
                        If oTeamRecord IsNot Nothing Then Return True
                    End If
                End If
            End If
            Return False
        End Function
        ''' <summary>
        ''' Adds the CreditAmount of each credit with SoftCreditFlag set; no credits, or none
        ''' flagged, gives 0.
        ''' </summary>
        Private Function GetSoftCredits() As Decimal
            Dim dec As Decimal = 0
            For Each credit As CALNENIX.API.FundRaisingInfo.IFundRaisingCredit In FundRaisingCredits
                If credit.SoftCreditFlag = True Then
                    dec = dec + credit.CreditAmount
                End If

            Next
            Return dec

        End Function
        ''' <summary>
        ''' An empty master key clears the reassigned solicitor. Otherwise, unless the cached record
        ''' already carries both keys, it loads solicitor records for the keys and uses the first
        ''' one still open, or adds a new record with those keys when none is.
        ''' </summary>
        Private Sub GetReassignedSolicitor()
            If ReassignedToSolicitorMasterCustomer.Length = 0 Then
                SetReassignedSolicitor(Nothing)
            Else
                If _ReassignedToSolicitor Is Nothing OrElse _ReassignedToSolicitor.SolicitorMasterCustomer <> ReassignedToSolicitorMasterCustomer OrElse _ReassignedToSolicitor.SolicitorSubCustomer <> ReassignedToSolicitorSubCustomer Then
                    Dim oReassignedSolicitors As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors = DirectCast(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingSolicitors"), CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitors)
                    oReassignedSolicitors.Filter.Add("SolicitorMasterCustomer", ReassignedToSolicitorMasterCustomer)
                    oReassignedSolicitors.Filter.Add("SolicitorSubCustomer", ReassignedToSolicitorSubCustomer)
                    oReassignedSolicitors.Fill()
                    ' see if there is an open solicitor record already for this customer
                    For Each oSolicitor As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor In oReassignedSolicitors
                        ' Open means no end date or one later than the server's current date and
                        ' time; an end date stored as midnight today is already past, so that
                        ' record is skipped.
                        If oSolicitor.EndDate = Nothing OrElse oSolicitor.EndDate > [Global].ServerDateTime Then
                            'they are present and not ended, use that one as the 'reassignedto'
                            SetReassignedSolicitor(oSolicitor)
                            Exit Sub
                        End If
                    Next
                    ' new assignment of solicitor, add a record
                    With oReassignedSolicitors.AddNew()
                        .SolicitorMasterCustomer = ReassignedToSolicitorMasterCustomer
                        .SolicitorSubCustomer = ReassignedToSolicitorSubCustomer
                    End With
                    ' AddNew appended the record, so the last item is the one just added.
                    SetReassignedSolicitor(oReassignedSolicitors(oReassignedSolicitors.Count - 1))
                End If
            End If
        End Sub
        ''' <summary>
        ''' Stores the resolved solicitor and raises ListChanged on the owning collection so bound
        ''' lists refresh; the object must sit in a BusinessObjectCollection container for the cast
        ''' to work.
        ''' </summary>
        Private Sub SetReassignedSolicitor(ByVal value As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
            _ReassignedToSolicitor = value
            CType(Container, BusinessObjectCollection).RaiseListChanged()
        End Sub

        ''' <summary>
        ''' Builds the SQL filter for this solicitor's rows in the team table. Only the exact string
        ''' Prospects selects rows with a prospect customer; Teams or any other value selects rows
        ''' without one.
        ''' </summary>
        Private Function GetFilterLink(ByVal TeamOrProspect As String) As FilterItem
            Dim sb As New System.Text.StringBuilder()
            Dim oFilter As IFilterItem

            With sb
                .Append("SOLICITOR_MAST_CUST=")
                .Append(QuoteString(SolicitorMasterCustomer))
                .Append(" and SOLICITOR_SUB_CUST=")
                .Append(SolicitorSubCustomer.ToString)
            End With
            If TeamOrProspect = "Prospects" Then
                sb.Append(" and MASTER_CUSTOMER_ID IS NOT NULL")
            Else
                sb.Append(" and MASTER_CUSTOMER_ID IS NULL")
            End If
            oFilter = New FilterItem(sb.ToString)
            Return CType(oFilter, FilterItem)
        End Function

        ''' <summary>
        ''' Locks BeginDate when any team or goal begins strictly between the solicitor's begin and
        ''' end dates, and locks EndDate when a team ends on exactly the solicitor's end date and
        ''' that end is after the begin. With begin on the 1st and end on the 30th, a team starting
        ''' the 10th locks BeginDate; one starting the 1st does not.
        ''' </summary>
        Private Sub SetReadOnly()

            Dim bContainsGoal As Boolean = False
            Dim bContainsFRST As Boolean = False
            Dim bContainsEndDate As Boolean = False

            Dim Team As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
            Dim goal As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal

            For Each Team In FundRaisingCustomerSolicitorTeams
                ' All three dates must be set, so without an end date BeginDate is never locked.
                If Team.BeginDate <> Nothing AndAlso EndDate <> Nothing AndAlso BeginDate <> Nothing AndAlso Team.BeginDate > BeginDate AndAlso Team.BeginDate < EndDate Then
                    bContainsFRST = True
                    Exit For
                End If
            Next

            For Each goal In Goals
                If goal.BeginDate <> Nothing AndAlso EndDate <> Nothing AndAlso BeginDate <> Nothing AndAlso goal.BeginDate > BeginDate AndAlso goal.BeginDate < EndDate Then
                    bContainsGoal = True
                    Exit For
                End If
            Next

            ' Teams are scanned again, this time for an end date equal to the solicitor's own.
            For Each Team In FundRaisingCustomerSolicitorTeams
                If Team.EndDate <> Nothing AndAlso EndDate <> Nothing AndAlso Team.EndDate = EndDate Then
                    bContainsEndDate = True
                    Exit For
                End If
            Next

            Me.ReadOnly("BeginDate") = bContainsFRST OrElse bContainsGoal
            Me.ReadOnly("EndDate") = bContainsEndDate AndAlso EndDate > BeginDate

        End Sub

        ''' <summary>
        ''' Caps child end dates at the solicitor's EndDate: open-ended teams and goals, or those
        ''' ending later, take the new date, while earlier ones keep theirs. With the solicitor
        ''' ending the 20th, a team ending the 25th moves to the 20th and one ending the 15th stays.
        ''' </summary>
        Private Sub SetChildEndDate()

            Dim team As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam
            Dim goal As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitorGoal

            For Each team In FundRaisingCustomerSolicitorTeams
                If team.EndDate = Nothing OrElse team.EndDate > EndDate Then
                    team.EndDate = EndDate
                End If
            Next

            For Each goal In Goals
                If goal.GoalEndDate = Nothing OrElse goal.GoalEndDate > EndDate Then
                    goal.GoalEndDate = EndDate
                End If
            Next

        End Sub


        Private Function TotalCount() As Long

            Dim i As Long = 100
            Return i

        End Function

        Private Function TotalDec() As Decimal

            Dim d As Decimal = 50.21D
            Return d

        End Function

        ''' <summary>
        ''' Loads the fundraising customer record for the prospect in the current org and unit, adds
        ''' a new one carrying the prospect ids when none exists, assigns it to FundRaisingCustomer
        ''' and raises ListChanged on the container. An empty master id or a negative sub id does
        ''' nothing.
        ''' </summary>
        Private Sub PopulateProspectInfo()
            If ProspectMasterId.Length > 0 AndAlso ProspectSubId >= 0 Then

                Dim Customers As IFundRaisingCustomers
                Customers = DirectCast(GetCollection(NamespaceEnum.FundRaisingInfo, "FundRaisingCustomers"), IFundRaisingCustomers)

                With Customers
                    .FillMode = CollectionFillModeEnum.DataAccess
                    .Filter.Add("OrgId", BusinessContext.OrgId)
                    .Filter.Add("OrgUnitId", BusinessContext.OrgUnitId)
                    .Filter.Add("MasterCustomerId", ProspectMasterId)
                    .Filter.Add("SubCustomerId", ProspectSubId)
                    .Fill()
                    ' With no stored record, the added one becomes item 0, so Customers(0) below
                    ' has an item either way.
                    If .Count = 0 Then
                        Dim customer As IFundRaisingCustomer
                        customer = .AddNew()
                        customer.MasterCustomerId = ProspectMasterId
                        customer.SubCustomerId = ProspectSubId

                    End If

                    FundRaisingCustomer = Nothing
                    FundRaisingCustomer = Customers(0)
                    CType(Container, BusinessObjectCollection).RaiseListChanged()

                End With
            End If
        End Sub

        ''' <summary>
        ''' Asks about ending prospect relationships only for a saved solicitor whose stored EndDate
        ''' was empty, when the question is not already pending and the database finds a
        ''' relationship to end. AndAlso stops at the first false test, so the query in
        ''' CanEndProspectRelationship runs last and only when the cheaper checks pass.
        ''' </summary>
        Private Sub EndProspectRelationship()
            If Not IsNewObjectFlag AndAlso String.IsNullOrEmpty(GetOriginalPropertyValue("EndDate")) AndAlso Not ValidationIssues.Contains(EndRelationshipIssue.GetKey(Me)) AndAlso CanEndProspectRelationship() Then
                EndRelationshipIssue.Assert(True, Me, "Do you want to end the relationship between the solicitor and the prospects?")
            End If
        End Sub

        ''' <summary>
        ''' True when a prospect of this solicitor has an open Fundraising relationship with code
        ''' Prospect and reciprocal Solicitor pointing at this solicitor, and that prospect has
        ''' exactly one team row with this solicitor. TOP 1 limits the result to one row, which is
        ''' all the check needs.
        ''' </summary>
        Private Function CanEndProspectRelationship() As Boolean
            Dim sb As New System.Text.StringBuilder
            With sb
                .AppendLine(" select top 1 a.cus_relationship_id, a.reciprocal_id ")
                .AppendLine(" from cus_relationship a with (nolock), fnd_customer_solicitor_team b with (nolock), fnd_solicitor d with (nolock) ")
                .AppendLine(" where b.org_id = d.org_id and b.org_unit_id = d.org_unit_id and b.solicitor_mast_cust = d.solicitor_mast_cust ")
                .AppendLine(" and b.solicitor_sub_cust = d.solicitor_sub_cust ")
                .AppendLine(" and a.master_customer_id = b.master_customer_id and a.sub_customer_id = b.sub_customer_id ")
                .AppendLine(" and a.related_master_customer_id = b.solicitor_mast_cust ")
                .AppendLine(" and a.related_sub_customer_id = b.solicitor_sub_cust and a.relationship_type = 'Fundraising' ")
                .AppendLine(" and a.relationship_code = 'Prospect' and a.reciprocal_code = 'Solicitor'  and a.end_date is null ")
                ' NOT EXISTS drops prospects that have a second team row with the same solicitor.
                .AppendLine(" and not exists (select 1 from fnd_customer_solicitor_team c with (nolock) where c.fnd_customer_solicitor_team_id <> ")
                .AppendLine(" b.fnd_customer_solicitor_team_id and c.master_customer_id = b.master_customer_id  ")
                .AppendLine(" and c.sub_customer_id = b.sub_customer_id and c.solicitor_mast_cust = b.solicitor_mast_cust ")
                .AppendLine(" and c.solicitor_sub_cust = b.solicitor_sub_cust) ")
                .AppendLine(" and b.solicitor_mast_cust = ")
                .AppendLine(Functions.QuoteString(SolicitorMasterCustomer))
                .AppendLine(" and b.solicitor_sub_cust =  ")
                .AppendLine(SolicitorSubCustomer.ToString)
            End With

            Dim oResultSet As IResultSet = App.GetData(New CALNENIX.DataAccess.SimpleRequest("T1", sb.ToString, Nothing))
            Dim ds As DataSet = oResultSet.Unpack()
            If Not ds Is Nothing AndAlso ds.Tables.Count = 1 And ds.Tables(0).Rows.Count = 1 Then
                Return True
            End If
            Return False
        End Function

#End Region
    End Class
End Namespace
