' Adds the business rules for a prospect's fundraising moves plan on top of the generated base
' class. The rules run in property setters, in Validate and when save commands are built. Setters
' for solicitor, template, plan type and status raise or clear validation issues and, depending on
' the user's responses, revert values, rebuild tasks from a template or set private flags. Those
' flags and the relationship ids found for the lead volunteer are held in fields until GetCommands
' turns them into SQL requests appended after the base save commands. Validate adds solicitor team
' and stage history child records. The solicitor must be set before the template or plan type
' setters take effect, and a confirmation issue must be answered before the setter is called again
' for a change to stick.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated.FundRaisingInfo
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Interfaces
Imports CALNENIX.DataAccess
Imports CALNENIX.Common.Functions
Imports System.Text
Imports System.Collections.Specialized
Imports CALNENIX.API.OrderInfo
Imports System.Data

Namespace FundRaisingInfo
    ''' <summary>
    ''' Serializable; the constructor taking SerializationInfo and StreamingContext hands
    ''' deserialization to the base class, and every other constructor forwards its arguments
    ''' unchanged.
    ''' </summary>
    <Serializable>
    Public Class FundRaisingProspectMovesPlan
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProspectMovesPlan

#Region "Constructors"

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub
#End Region

        ''' <summary>
        ''' Runs after the base fill, so every plan loaded this way gets MovesPlanType marked
        ''' read-only through the base ReadOnly indexer; CreateMovesPlanTaskForProspect applies the
        ''' same lock when a template is applied to a plan.
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.[ReadOnly]("MovesPlanType") = True
        End Sub

        ''' <summary>
        ''' Checked by the FundraisingGiftOrderLineNumber getter before it queries order lines; this
        ''' class only reads it, leaving it at False.
        ''' </summary>
        Private _IsFundraisingGiftOrderLineNumberSet As Boolean = False
        ''' <summary>
        ''' Holds "OrderNumber-OrderLineNumber" from the first linked order line, or an empty string
        ''' when no order line points at this plan.
        ''' </summary>
        Private _FundraisingGiftOrderLineNumber As String
        ''' <summary>
        ''' Relationship id found by GetCurrentVolunteerRelationshipToEnd when the lead volunteer is
        ''' changed or cleared; zero means none was found, and AddCommandforEndRelationship ignores
        ''' ids of zero or less.
        ''' </summary>
        Private _PrimaryRelationship As Long
        ''' <summary>
        ''' Reciprocal id of the same relationship row; GetCommands end-dates both this id and the
        ''' primary id when the user answers Yes to the end-relationship issue.
        ''' </summary>
        Private _ReciprocalRelationship As Long
        ''' <summary>
        ''' Becomes True only when the user confirms a solicitor change with Yes. Every solicitor
        ''' assignment resets it, and GetCommands clears it after it emits the commands that end the
        ''' original solicitor's assignment.
        ''' </summary>
        Private _EndExistingSolicitorProspectAssignmentFlag As Boolean = False

#Region "Overridden Properties"

        Public Overrides Property SolicitorMastCustId As String
            Get
                Return MyBase.SolicitorMastCustId
            End Get
            Set(value As String)
                ' The base value is stored first so the comparison with the original value below
                ' sees the new value, and a revert simply overwrites it.
                MyBase.SolicitorMastCustId = value
                ' Reset on every assignment so a Yes given to an earlier change cannot carry over
                ' to a later one.
                _EndExistingSolicitorProspectAssignmentFlag = False
                ' Only plans already saved need confirmation; a new plan accepts any solicitor
                ' without prompting.
                If ObjectState = BusinessObjectState.Saved Then
                    ' Clears the confirmation issue before the comparison, so setting the
                    ' solicitor back to its loaded value leaves no pending prompt.
                    ChangeSolicitorConfirmationIssue.Assert(False, Me)
                    ' Compared with the value loaded from the database. For example, with original
                    ' "A": assigning "B" before the issue has a response asserts it and reverts to
                    ' "A"; after the user answers Yes, assigning "B" again keeps "B" and sets the
                    ' end-assignment flag; answering No reverts to "A".
                    If Not Common.Utilities.StringsEqual(MyBase.SolicitorMastCustId, CType(GetOriginalPropertyValue("SolicitorMastCustId"), String)) Then
                        ChangeSolicitorConfirmationIssue.Assert(True, Me)
                        Dim key As String = ChangeSolicitorConfirmationIssue.GetKey(Me)
                        ' On the first attempt the issue has just been asserted and has no
                        ' response yet, so control goes to the Else branch and the change is
                        ' undone until the user answers.
                        If ValidationIssues.Item(key).Responded Then
                            If ValidationIssues.Item(key).Response.StandardResponseValue = StandardResponseEnum.Yes Then
                                'User wants to change solicitor
                                _EndExistingSolicitorProspectAssignmentFlag = True
                            ElseIf ValidationIssues.Item(key).Response.StandardResponseValue = StandardResponseEnum.No Then
                                'User decides not to change the solicitor
                                MyBase.SolicitorMastCustId = CType(GetOriginalPropertyValue("SolicitorMastCustId"), String)
                            End If
                        Else
                            ' No response yet, so the original solicitor is restored; the caller
                            ' must assign the value again after the user replies.
                            MyBase.SolicitorMastCustId = CType(GetOriginalPropertyValue("SolicitorMastCustId"), String)
                        End If

                        ' The issue is removed once evaluated, so the next different solicitor
                        ' assigned prompts afresh.
                        ValidationIssues.Remove(key)
                    End If
                End If
            End Set
        End Property
        Public Overrides Property FundRaisingMovesPlanTemplateId() As Long
            Get
                Return MyBase.FundRaisingMovesPlanTemplateId
            End Get
            Set(ByVal Value As Long)
                ' Without a solicitor the new template id is dropped, the base value is left
                ' unchanged and SolicitorNotAssignedIssue is raised.
                If SolicitorMastCustId.Length <= 0 Then
                    ' User needs to select the solicitor first
                    SolicitorNotAssignedIssue.Assert(True, Me)
                Else
                    ' Clears the solicitor issue raised by an earlier attempt made before a
                    ' solicitor was chosen.
                    SolicitorNotAssignedIssue.Assert(False, Me)
                    ' The current base id decides the branch. Old 5 and new 0: stays 5. Old 5 and
                    ' new 7: needs IsTemplateValid. Old 0 and new 7, or old 5 and new 5: takes the
                    ' last branch and builds tasks from the template.
                    Dim OldTemplateID As Long = MyBase.FundRaisingMovesPlanTemplateId
                    If OldTemplateID > 0 And Value = 0 Then
                        '  We do not allow user to remove the Plan Template after it has been assigned.
                        ' If they blank it by accident,  reset the value to the prior ID ( do not let it blank )
                        MyBase.FundRaisingMovesPlanTemplateId = OldTemplateID
                    ElseIf Value > 0 And OldTemplateID <> 0 And OldTemplateID <> Value Then
                        ' If the template was previously assigned, when user changes it (we should not allow this)
                        'User can only change the template if the plan is not started yet. If the plan is not started, remove all tasks and create plan
                        'tasks base on  new template
                        If IsTemplateValid(Value) Then
                            ' The id is stored before tasks are built; if
                            ' CreateMovesPlanTaskForProspect finds no template it raises
                            ' InvalidTemplateIssue and returns False, but the id stays set.
                            MyBase.FundRaisingMovesPlanTemplateId = Value
                            ' IsTemplateValid has already removed the old tasks when the user
                            ' answered OK, so the new template's tasks replace them rather than
                            ' join them.
                            CreateMovesPlanTaskForProspect(Value)
                        Else
                            ' A rejected change, a pending confirmation or a completed plan all
                            ' end here, keeping the old template id.
                            MyBase.FundRaisingMovesPlanTemplateId = OldTemplateID ' We cannot allow user to change the template after it has been assigned.  If it has been assigned, reset it to what it was
                        End If
                    Else
                        ' Covers a first assignment from zero and a reassignment of the same id;
                        ' both call task creation, which appends the template's tasks to Tasks.
                        MyBase.FundRaisingMovesPlanTemplateId = Value
                        CreateMovesPlanTaskForProspect(Value)
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' Type changes are guarded: no solicitor means no change, and after a template is assigned
        ''' a type already used by another plan of the prospect is reverted.
        ''' </summary>
        Public Overrides Property MovesPlanType As ICode
            Get
                Return MyBase.MovesPlanType
            End Get
            Set(Value As ICode)

                ' Exit Property leaves the base value untouched, so the type is never applied
                ' before a solicitor exists.
                If SolicitorMastCustId.Length = 0 Then ' User needs to select the solicitor first
                    SolicitorNotAssignedIssue.Assert(True, Me)
                    Exit Property
                End If

                ' The previous code string is kept so either branch below can restore it.
                Dim prevValue As String = MyBase.MovesPlanTypeString
                ' Assigned first; the checks that follow read the new value through
                ' MovesPlanTypeString and revert it by setting the code on the object.
                MyBase.MovesPlanType = Value

                ' Do not allow user to manually change the plan type if the Template is assigned
                If MyBase.FundRaisingMovesPlanTemplateId = 0 Then
                    ' Without a template, ValidatePlanType allows only a change from an empty type
                    ' and gives a new plan its first stage.
                    ValidatePlanType(prevValue)
                Else
                    ' With a template assigned, the type is reverted when PlanExistsForProspect
                    ' reports another plan of this type for the same prospect.
                    If IsPlanTypeAlreadAssigned(MyBase.MovesPlanTypeString) Then
                        ' Reverts by setting Code on the existing code object rather than
                        ' replacing the object.
                        MyBase.MovesPlanType.Code = prevValue
                    End If
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property FundraisingGiftOrderLineNumber As String
            Get
                Dim sb As New Text.StringBuilder

                Dim orderFundraisingLines As IOrderFundRaisingDetails = Nothing
                If Not _IsFundraisingGiftOrderLineNumberSet Then
                    ' The order fundraising detail collection is obtained through GetCollection
                    ' and filtered by this plan's id to find the order line the plan is tied to.
                    orderFundraisingLines = CType(Me.GetCollection(NamespaceEnum.OrderInfo, "OrderFundRaisingDetails"), IOrderFundRaisingDetails)

                    orderFundraisingLines.Filter.Add("FndProspectMovesPlanID", CType(FundRaisingProspectMovesPlanId, String))
                    orderFundraisingLines.Fill()
                    If orderFundraisingLines.Count > 0 Then
                        sb.Append(orderFundraisingLines.Item(0).OrderNumber)
                        sb.Append("-")
                        sb.Append(orderFundraisingLines.Item(0).OrderLineNumber.ToString)
                        _FundraisingGiftOrderLineNumber = sb.ToString
                    Else
                        _FundraisingGiftOrderLineNumber = ""
                    End If
                End If
                Return _FundraisingGiftOrderLineNumber
            End Get

        End Property

        Public Overrides Property MovesPlanStatusCode As ICode
            Get
                Return MyBase.MovesPlanStatusCode
            End Get
            Set(ByVal value As ICode)
                ' The previous code string lets the status date move only on a real change.
                Dim prevValue As String = MyBase.MovesPlanStatusCodeString
                MyBase.MovesPlanStatusCode = value
                ' Assigning the same status again leaves MovesPlanStatusDate as it was.
                If prevValue <> MyBase.MovesPlanStatusCodeString Then
                    ' Status date is the application server's date, time removed.
                    Me.MovesPlanStatusDate = [Global].App.ServerDateTime.Date
                End If
                ' Runs on every assignment, so CompletedFlag always mirrors the current status
                ' code's setup.
                SetCompletedFlag()
            End Set
        End Property

        ''' <summary>
        ''' Runs base validation, then, only when a solicitor is set, checks that the solicitor has
        ''' an active team assignment for the prospect, creates one when needed, and records a stage
        ''' history row.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' With no solicitor none of the checks, defaults or child records below apply.
            If SolicitorMastCustId.Length > 0 Then
                ' Relationship changes on the customer are validated only when they are dirty.
                If CustomerInfo.Relationships.IsDirty Then
                    CustomerInfo.Relationships.Validate()
                End If

                ' Date.MinValue means no status date was ever set, so today's server date becomes
                ' the default.
                If MovesPlanStatusDate = Date.MinValue Then
                    MovesPlanStatusDate = [Global].ServerDateTime.Date
                End If

                ' Starts False; only a team found active today sets it.
                Dim isValidSolicitor As Boolean
                Dim solicitors As IBusinessObject()
                ' First source is the fund-raising customer's Solicitors, matched on the solicitor
                ' master id alone.
                If Me.FundRaisingCustomer IsNot Nothing AndAlso FundRaisingCustomer.Solicitors.Count > 0 Then
                    solicitors = FundRaisingCustomer.Solicitors.FindAll("SolicitorMasterCustomer", SolicitorMastCustId)
                    For Each team As IFundRaisingCustomerSolicitorTeam In solicitors
                        ' A team counts when it began on or before today and has no end date
                        ' (Date.MinValue) or ends today or later. For example, begun yesterday and
                        ' open-ended counts; ended yesterday does not.
                        If team.BeginDate.Date <= [Global].App.ServerDateTime.Date AndAlso (team.EndDate = Date.MinValue OrElse team.EndDate.Date >= [Global].App.ServerDateTime.Date) Then
                            isValidSolicitor = True
                            Exit For
                        End If
                    Next
                ElseIf Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is FundRaisingCustomer Then
                    Dim customer As FundRaisingCustomer = CType(Me.ParentObject, FundRaisingCustomer)
                    If customer.Solicitors IsNot Nothing AndAlso customer.Solicitors.Count > 0 Then
                        ' FindAll with a ListDictionary matches every key/value pair in it, so
                        ' both ids must match.
                        Dim solicitorKeyValues As New ListDictionary
                        solicitorKeyValues.Add("SolicitorMasterCustomer", SolicitorMastCustId)
                        solicitorKeyValues.Add("SolicitorSubCustomer", SolicitorSubCustId)
                        solicitors = customer.Solicitors.FindAll(solicitorKeyValues)

                        For Each team As IFundRaisingCustomerSolicitorTeam In solicitors
                            If team.BeginDate.Date <= [Global].App.ServerDateTime.Date AndAlso (team.EndDate = Date.MinValue OrElse team.EndDate.Date >= [Global].App.ServerDateTime.Date) Then
                                isValidSolicitor = True
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' No active team was found, so the code decides whether to add a team row for this
                ' solicitor.
                If Not isValidSolicitor Then
                    ' Because the solicitor is non-empty here, nothing is done only when it equals
                    ' its non-empty original value and the parent is not a FundRaisingSolicitor
                    ' with zero teams; any other case goes on to check SolicitorTeams.
                    If (Me.ParentObject Is Nothing OrElse Not (TypeOf Me.ParentObject Is FundRaisingSolicitor) OrElse CType(Me.ParentObject, FundRaisingSolicitor).Teams.Count <> 0) AndAlso ((NVLString(GetOriginalPropertyValue("SolicitorMastCustId")) <> "" AndAlso NVLString(GetOriginalPropertyValue("SolicitorMastCustId")) = SolicitorMastCustId) OrElse (NVLString(GetOriginalPropertyValue("SolicitorMastCustId")) = "" AndAlso String.IsNullOrEmpty(SolicitorMastCustId))) Then
                        'Do nothing
                    Else
                        ' When the solicitor differs from a non-empty original, only teams with
                        ' ActiveFlag Y are loaded before the search.
                        If NVLString(GetOriginalPropertyValue("SolicitorMastCustId")) <> "" AndAlso NVLString(GetOriginalPropertyValue("SolicitorMastCustId")) <> SolicitorMastCustId Then
                            Me.SolicitorTeams.Filter.Add("ActiveFlag", "Y")
                            Me.SolicitorTeams.Fill(False, True, False)
                        Else
                            ' Unchanged or first-time solicitor: teams are filled without the
                            ' ActiveFlag filter.
                            Me.SolicitorTeams.Fill(False, True, True)
                        End If

                        ' A team row is added when none is loaded or none belongs to the current
                        ' solicitor master id.
                        If Me.SolicitorTeams.Count = 0 OrElse Me.SolicitorTeams.FindObject("SolicitorMasterCustomer", SolicitorMastCustId) Is Nothing Then
                            CreateSolicitorCustomerTeamRecord()
                        End If
                    End If

                End If

                ' A stage history row is recorded for a new plan, or for a saved plan whose stage
                ' code or status date differs from the loaded values; the date is compared as text
                ' after conversion to String.
                If Me.ObjectState = BusinessObjectState.NewObject OrElse (Me.ObjectState = BusinessObjectState.Saved AndAlso (Not Common.Utilities.StringsEqual(Me.MovesPlanStageCodeString, CType(GetOriginalPropertyValue("MovesPlanStageCode"), String)) OrElse Not Common.Utilities.StringsEqual(CType(Me.MovesPlanStatusDate, String), CType(GetOriginalPropertyValue("MovesPlanStatusDate"), String)))) Then
                    CreatePlanStageHistoryRecord()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Applies the first loaded template: sets initial stage, fund, campaign, type and status
        ''' date, locks the type and appends one task per template task in sort order.
        ''' </summary>
        Public Overrides Function CreateMovesPlanTaskForProspect(ByVal PlanTemplateID As Long) As Boolean
            ' Clears any earlier InvalidTemplateIssue so a successful call leaves none behind.
            InvalidTemplateIssue.Assert(False, Me)
            Dim PlanTemplate As IFundRaisingMovesPlanTemplate = Nothing
            Dim task As IFundRaisingProspectMovesPlanTask

            ' Templates is refilled each call; only its first entry is used.
            Me.Templates.Fill(False, True, False)
            If Me.Templates.Count = 0 Then
                ' There is no valid plan template for this combination of CAMPAIGN and FUND.
                InvalidTemplateIssue.Assert(True, Me)
                ' With no template nothing on the plan changes and the issue tells the user why.
                Return False
            Else
                PlanTemplate = Me.Templates(0)
            End If

            ' Set the Plan Stage to it's initial value
            If PlanTemplate.PlanTypeInfo IsNot Nothing AndAlso PlanTemplate.PlanTypeInfo.Stages.Count > 0 Then
                ' Stages are sorted by PipelinePercent ascending, so the stage with the lowest
                ' percentage becomes the initial stage; ValidatePlanType orders by SortOrder
                ' instead.
                PlanTemplate.PlanTypeInfo.Stages.Sort("PipelinePercent", System.ComponentModel.ListSortDirection.Ascending)
                MovesPlanStageCode = PlanTemplate.PlanTypeInfo.Stages(0).MovesStageCode
            End If
            ' Fund, campaign and type are copied from the template so the plan matches it.
            Fund = PlanTemplate.Fund
            Campaign = PlanTemplate.Campaign
            MovesPlanType.Code = PlanTemplate.MovesPlanTypeString
            MovesPlanStatusDate = [Global].App.ServerDateTime.Date
            ' A fresh plan from a template starts not completed, whatever the status code says.
            CompletedFlag = False

            ' Freeze the Plan Type to it's current value
            Me.[ReadOnly]("MovesPlanType") = True

            ' Create new tasks based on the template's tasks, ordered by the template's task sort order
            PlanTemplate.Tasks.Sort("TaskSortOrder", System.ComponentModel.ListSortDirection.Ascending)

            ' Tasks are appended to the existing Tasks; any removal of old tasks happens earlier,
            ' in IsTemplateValid.
            For Each PlanTemplateTask As IFundRaisingMovesPlanTaskTemplate In PlanTemplate.Tasks
                task = Me.Tasks.AddNew()
                With task
                    .TaskName = PlanTemplateTask.TaskName
                    .TaskDescription = PlanTemplateTask.TaskDescription
                    .TaskSortOrder = PlanTemplateTask.TaskSortOrder
                    ' Every new task gets today's server date as its status date.
                    .TaskStatusDate = [Global].App.ServerDateTime.Date
                    .TaskTypeCode.Code = PlanTemplateTask.TaskTypeCodeString
                    .IfSuccessfulNextTaskName = PlanTemplateTask.IfSuccessfulNextTaskName
                    .IfNotSuccessfulNextTaskName = PlanTemplateTask.IfNotSuccessfulNextTaskName
                    ' New tasks never start with ConsiderPlanCompletedFlag set, whatever the
                    ' template holds.
                    .ConsiderPlanCompletedFlag = False
                    .DurationInDays = PlanTemplateTask.DurationInDays
                End With
            Next
            Return True
        End Function

        ''' <summary>
        ''' Sets ValidatePlan for one call of the single-argument overload, then sets it back to
        ''' True, not to the value it had before.
        ''' </summary>
        Public Overrides Function CreateMovesPlanTaskForProspect(ByVal PlanTemplateID As Long, ByVal ValidateTemplate As Boolean) As Boolean
            Me.ValidatePlan = ValidateTemplate
            Dim Result As Boolean = CreateMovesPlanTaskForProspect(PlanTemplateID)
            Me.ValidatePlan = True
            Return Result
        End Function

        ''' <summary>
        ''' Builds the base save commands, then appends requests for lead volunteer relationships,
        ''' the original solicitor's assignments and relationships, and reciprocal relationship
        ''' deletes.
        ''' </summary>
        Public Overrides Function GetCommands() As IRequestSet
            Dim prevLeadVolunteerMasterCustomerId As String = String.Empty
            Dim prevLeadVolunteerSubCustomerId As Int32 = 0
            Dim originalSolicitorMasterCustomerId As String = String.Empty
            Dim originalSolicitorSubCustomerId As Integer = 0
            ' The loaded lead volunteer ids are read before MyBase.GetCommands runs; an empty
            ' original master id leaves both previous values at their empty defaults.
            If Not String.IsNullOrEmpty(CType(GetOriginalPropertyValue("LeadVolunteerMasterCustomerId"), String)) Then
                prevLeadVolunteerMasterCustomerId = CType(GetOriginalPropertyValue("LeadVolunteerMasterCustomerId"), String)
                prevLeadVolunteerSubCustomerId = CType(GetOriginalPropertyValue("LeadVolunteerSubCustomerId"), Integer)
            End If

            Dim request As IRequestSet = MyBase.GetCommands()

            ' A relationship pair is added when the lead volunteer is new or differs in master or
            ' sub id. For example, previous "X"/0 and current "X"/1 creates one; same ids with
            ' only a role change do nothing.
            If LeadVolunteerMasterCustomerId.Length > 0 Then
                'if lead volunteer is changed from nothing or different person or same person, then create relationship 
                'If lead volunteer is kept same and only the role changed, then we do not need to do anything.
                If prevLeadVolunteerMasterCustomerId.Length = 0 OrElse prevLeadVolunteerMasterCustomerId <> LeadVolunteerMasterCustomerId OrElse prevLeadVolunteerSubCustomerId <> LeadVolunteerSubCustomerId Then
                    AddLeadVolunteerRelationshipRequest(request, LeadVolunteerMasterCustomerId, LeadVolunteerSubCustomerId)
                End If
            End If

            'if lead volunteer ended (ie. set to blank)or changed to different person, then end the relationship
            'if the user responded yes to the EndRelationshipIssue.
            If prevLeadVolunteerMasterCustomerId.Length > 0 Then
                'if lead volunteer is changed from nothing or different person, then end existing relationship  
                'If lead volunteer is kept same and only the role changed, then we do not  end relationship.
                If LeadVolunteerMasterCustomerId.Length = 0 OrElse prevLeadVolunteerMasterCustomerId <> LeadVolunteerMasterCustomerId OrElse prevLeadVolunteerSubCustomerId <> LeadVolunteerSubCustomerId Then
                    If Me.ValidationIssues.Contains(EndRelationshipIssue.GetKey(Me)) Then
                        Dim issue As EndRelationshipIssue = CType(Me.ValidationIssues(EndRelationshipIssue.GetKey(Me)), EndRelationshipIssue)
                        If issue IsNot Nothing AndAlso issue.Responded AndAlso issue.Response.StandardResponseValue = StandardResponseEnum.Yes Then
                            ' Both ids come from EndVolunteerRelationship; either one being zero
                            ' is skipped inside AddCommandforEndRelationship.
                            AddCommandforEndRelationship(request, _PrimaryRelationship)
                            AddCommandforEndRelationship(request, _ReciprocalRelationship)
                        End If
                    End If
                End If
            End If

            ' The loaded solicitor ids are kept so commands can target the original solicitor's
            ' team and relationship rows.
            If Not String.IsNullOrEmpty(CType(GetOriginalPropertyValue("SolicitorMastCustId"), String)) Then
                ' saving the original solicitor to delete so that open tasks for the current plan cannot be modified and have to be generated again.
                originalSolicitorMasterCustomerId = CType(GetOriginalPropertyValue("SolicitorMastCustId"), String)
                originalSolicitorSubCustomerId = CType(GetOriginalPropertyValue("SolicitorSubCustId"), Integer)
            End If

            ' Case: Solicitor is changed from empty to some value or from some value to another value and the original solicitor flag is on (user's response to change confirmation issue) for the existing open tasks
            If SolicitorMastCustId.Length > 0 AndAlso originalSolicitorMasterCustomerId <> SolicitorMastCustId AndAlso _EndExistingSolicitorProspectAssignmentFlag Then

                ' Delete the original solicitor's assignments whose begin date is in the future
                AddCommandtoDeleteFutureProspectSolicitorAssignment(request, originalSolicitorMasterCustomerId, originalSolicitorSubCustomerId)

                ' Runs after the delete of future rows, ending the original solicitor's rows
                ' active today with an end date of yesterday, or their begin date when that is
                ' later.
                AddCommandtoEndExistingProspectSolicitorAssignment(request, originalSolicitorMasterCustomerId, originalSolicitorSubCustomerId)

                ' Must come after the team update: its MERGE selects only team rows that now have
                ' an end date.
                AddCommandToEndExistingProspectSolicitorRelationship(request, originalSolicitorMasterCustomerId, originalSolicitorSubCustomerId)
                ' Cleared so a second call of GetCommands does not emit the same commands again.
                _EndExistingSolicitorProspectAssignmentFlag = False
            End If

            'if there are reciprocal relationship record id in reciprocal ids then delete them
            If Not String.IsNullOrEmpty(Me.ReciprocalIDs) Then
                ' ReciprocalIDs is colon-separated; the helper builds a single delete for all of
                ' them and empties the property.
                request.Add(GetDeleteCommandsForReciprocalRelationships())
            End If
            Return request
        End Function


        ''' <summary>
        ''' Each assignment, like the sub id's, calls EndVolunteerRelationship, which may prompt to
        ''' end the current relationship.
        ''' </summary>
        Public Overrides Property LeadVolunteerMasterCustomerId As String
            Get
                Return MyBase.LeadVolunteerMasterCustomerId
            End Get
            Set(value As String)
                MyBase.LeadVolunteerMasterCustomerId = value
                EndVolunteerRelationship()
            End Set
        End Property

        Public Overrides Property LeadVolunteerSubCustomerId As Integer
            Get
                Return MyBase.LeadVolunteerSubCustomerId
            End Get
            Set(value As Integer)
                MyBase.LeadVolunteerSubCustomerId = value
                EndVolunteerRelationship()
            End Set
        End Property

        ''' <summary>
        ''' Returns the solicitor customer's name, not the prospect's.
        ''' </summary>
        Public Overrides ReadOnly Property LastFirstName As String
            Get
                Return SolicitorCustomer.LastFirstName
            End Get
        End Property

#End Region

#Region "Private Methods and functions "

        ''' <summary>Add commands to delete the PROSPECTs future Moves Solicitor Assignments </summary>
        Private Sub AddCommandtoDeleteFutureProspectSolicitorAssignment(ByVal Request As IRequestSet, ByVal OriginalSolicitorMasterCustomerId As String, OriginalSolicitorSubCustomerId As Integer)

            ' Deletes the original solicitor's team rows for this prospect, organization and unit
            ' whose begin date is after today's application server date. For example, with today
            ' the 10th, a row beginning the 11th is deleted and one beginning the 10th is left for
            ' the end-date update.
            Dim DeleteSolicitorSql As New StringBuilder
            With (DeleteSolicitorSql)
                .Append("DELETE FND_CUSTOMER_SOLICITOR_TEAM ")
                .AppendLine(" WHERE 	FND_CUSTOMER_SOLICITOR_TEAM.ORG_ID = " & QuoteString(Me.OrganizationId))
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ORG_UNIT_ID = " & QuoteString(Me.OrganizationUnitId))
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.MASTER_CUSTOMER_ID = " & QuoteString(Me.MasterCustomerId))
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.SUB_CUSTOMER_ID = " & Me.SubCustomerId)
                .AppendLine(" AND (FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_MAST_CUST =  " & QuoteString(OriginalSolicitorMasterCustomerId))
                .AppendLine(" AND  FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_SUB_CUST = " & OriginalSolicitorSubCustomerId & ")")
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.BEGIN_DATE > " & QuoteString(InvariantDateFormat([Global].App.ServerDateTime.Date)))
            End With

            ' The request is only added to the set; it runs when the request set is executed.
            Request.Add(New SimpleRequest("Delete FND_CUSTOMER_SOLICITOR_TEAM ", DeleteSolicitorSql.ToString, Nothing))
        End Sub

        ''' <summary>Add commands to update PROSPECTs Moves Solicitor Assignment </summary>
        Private Sub AddCommandtoEndExistingProspectSolicitorAssignment(ByVal Request As IRequestSet, ByVal OriginalSolicitorMasterCustomerId As String, OriginalSolicitorSubCustomerId As Integer)

            ' Ends the original solicitor's rows active today by database date.
            Dim UpdateSolicitorSql As New StringBuilder
            With (UpdateSolicitorSql)
                ' END_DATE is yesterday per the database clock, or BEGIN_DATE when that is later,
                ' so it never falls before the begin date. Begun today gives end today; begun last
                ' month gives end yesterday. ACTIVE_FLAG becomes N and MODOPER is the current
                ' persona's user id in upper case.
                .Append("UPDATE FND_CUSTOMER_SOLICITOR_TEAM SET END_DATE = CASE WHEN BEGIN_DATE > CONVERT(DATE, GETDATE() - 1) THEN BEGIN_DATE ELSE CONVERT(DATE, GETDATE() - 1) END, ACTIVE_FLAG = 'N', MODDATE= GETDATE() , MODOPER=")    'update the end date and active flag for other prospect solicitor assignment
                .Append(QuoteString([Global].Personas(Me.OrganizationId, Me.OrganizationUnitId).UserId.ToUpper))
                .AppendLine(" WHERE 	FND_CUSTOMER_SOLICITOR_TEAM.ORG_ID = " & QuoteString(Me.OrganizationId))
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ORG_UNIT_ID = " & QuoteString(Me.OrganizationUnitId))
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.MASTER_CUSTOMER_ID = " & QuoteString(Me.MasterCustomerId))
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.SUB_CUSTOMER_ID = " & Me.SubCustomerId)
                .AppendLine(" AND (FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_MAST_CUST =  " & QuoteString(OriginalSolicitorMasterCustomerId))
                .AppendLine(" AND  FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_SUB_CUST = " & OriginalSolicitorSubCustomerId & ")")
                ' Only rows begun by today, still open or ending today or later, and flagged
                ' active are changed.
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.BEGIN_DATE <= CONVERT(DATE, GETDATE()) ")
                .AppendLine(" AND	(FND_CUSTOMER_SOLICITOR_TEAM.END_DATE IS NULL OR FND_CUSTOMER_SOLICITOR_TEAM.END_DATE >= CONVERT(DATE, GETDATE())) ")
                .AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ACTIVE_FLAG = 'Y'")
            End With

            Request.Add(New SimpleRequest("Update FND_CUSTOMER_SOLICITOR_TEAM ", UpdateSolicitorSql.ToString, Nothing))
        End Sub

        ''' <summary>
        ''' Add commands to end date PROSPECTs Moves Solicitor Relationship
        ''' </summary>
        ''' <remarks>Active and valid relationship record which created by the team record(by being id) should be end dated if the team record is end dated.</remarks>
        Private Sub AddCommandToEndExistingProspectSolicitorRelationship(ByVal Request As IRequestSet, ByVal OriginalSolicitorMasterCustomerId As String, OriginalSolicitorSubCustomerId As Integer)
            ' Ends open fundraising PROSPECT/SOLICITOR relationships tied to the original
            ' solicitor's ended team rows, in both directions.
            Dim UpdateCusRelationshipSql As New StringBuilder
            With UpdateCusRelationshipSql
                ' The leading semicolon ends any statement batched before this MERGE.
                .Append("     ;MERGE INTO CUS_RELATIONSHIP AS T ")
                .Append("     USING ( ")
                ' First half selects relationship ids that match the team row on both customers,
                ' the FUNDRAISING PROSPECT/SOLICITOR codes and the begin date, and only where the
                ' team row already has an end date and the relationship is still open.
                .Append("         SELECT CR.CUS_RELATIONSHIP_ID FROM CUS_RELATIONSHIP CR WITH (NOLOCK) ")
                .Append("                 INNER JOIN FND_CUSTOMER_SOLICITOR_TEAM FCST WITH (NOLOCK) ")
                .Append(" 		                ON CR.MASTER_CUSTOMER_ID = FCST.MASTER_CUSTOMER_ID AND CR.SUB_CUSTOMER_ID = FCST.SUB_CUSTOMER_ID   ")
                .Append(" 			                AND CR.RELATED_MASTER_CUSTOMER_ID = FCST.SOLICITOR_MAST_CUST AND CR.RELATED_SUB_CUSTOMER_ID = FCST.SOLICITOR_SUB_CUST  ")
                .Append(" 			                AND CR.RELATIONSHIP_TYPE = 'FUNDRAISING' AND CR.RELATIONSHIP_CODE = 'PROSPECT' AND CR.RECIPROCAL_CODE = 'SOLICITOR' ")
                .Append(" 			                AND CR.BEGIN_DATE = FCST.BEGIN_DATE ")
                .Append(" 			                AND FCST.END_DATE IS NOT NULL ")
                .Append(" 			                AND  (CR.END_DATE IS NULL OR CR.END_DATE >= CONVERT(DATE, GETDATE())) ")
                .AppendFormat("         WHERE FCST.MASTER_CUSTOMER_ID = {0} AND FCST.SUB_CUSTOMER_ID = {1} AND FCST.SOLICITOR_MAST_CUST = {2} AND FCST.SOLICITOR_SUB_CUST = {3} ", QuoteString(Me.MasterCustomerId), Me.SubCustomerId, QuoteString(OriginalSolicitorMasterCustomerId), OriginalSolicitorSubCustomerId)
                .Append("       UNION  ")
                ' Second half repeats the same join but returns RECIPROCAL_ID, so the
                ' reverse-direction row is end-dated too; UNION removes duplicates.
                .Append("         SELECT CR.RECIPROCAL_ID FROM CUS_RELATIONSHIP CR WITH (NOLOCK) ")
                .Append("                 INNER JOIN FND_CUSTOMER_SOLICITOR_TEAM FCST WITH (NOLOCK) ")
                .Append(" 		                ON CR.MASTER_CUSTOMER_ID = FCST.MASTER_CUSTOMER_ID AND CR.SUB_CUSTOMER_ID = FCST.SUB_CUSTOMER_ID   ")
                .Append(" 			                AND CR.RELATED_MASTER_CUSTOMER_ID = FCST.SOLICITOR_MAST_CUST AND CR.RELATED_SUB_CUSTOMER_ID = FCST.SOLICITOR_SUB_CUST  ")
                .Append(" 			                AND CR.RELATIONSHIP_TYPE = 'FUNDRAISING' AND CR.RELATIONSHIP_CODE = 'PROSPECT' AND CR.RECIPROCAL_CODE = 'SOLICITOR' ")
                .Append(" 			                AND CR.BEGIN_DATE = FCST.BEGIN_DATE ")
                .Append(" 			                AND FCST.END_DATE IS NOT NULL ")
                .Append(" 			                AND  (CR.END_DATE IS NULL OR CR.END_DATE >= CONVERT(DATE, GETDATE())) ")
                .AppendFormat("         WHERE FCST.MASTER_CUSTOMER_ID = {0} AND FCST.SUB_CUSTOMER_ID = {1} AND FCST.SOLICITOR_MAST_CUST = {2} AND FCST.SOLICITOR_SUB_CUST = {3} ", QuoteString(Me.MasterCustomerId), Me.SubCustomerId, QuoteString(OriginalSolicitorMasterCustomerId), OriginalSolicitorSubCustomerId)
                .Append("     ) AS S  ")
                .Append("         ON T.CUS_RELATIONSHIP_ID = S.CUS_RELATIONSHIP_ID ")
                .Append("     WHEN MATCHED THEN ")
                ' Same end-date rule as the team update: yesterday by database date, or the begin
                ' date when that is later.
                .Append("     UPDATE SET T.END_DATE = CASE WHEN T.BEGIN_DATE > CONVERT(DATE, GETDATE() - 1) THEN T.BEGIN_DATE ELSE CONVERT(DATE, GETDATE() - 1) END ")
                .AppendFormat("                 ,T.MODOPER = {0} ", QuoteString([Global].Personas(Me.OrganizationId, Me.OrganizationUnitId).UserId.ToUpper))
                .Append("                 ,T.MODDATE = GETDATE() ; ")

            End With
            Request.Add(New SimpleRequest("UpdateCUS_RELATIONSIP ", UpdateCusRelationshipSql.ToString, Nothing))

        End Sub

        ''' <summary>
        ''' Makes sure the new plan type is a valid asssociated with the fund and the campaign based on setup.
        ''' gets the stages assigned to the plan type and assign the first empty stage to the prospect plan before any saves
        ''' </summary>
        ''' <param name="PrevValue">The plan type before the change</param>
        Private Sub ValidatePlanType(ByVal PrevValue As String)
            ' Both issues are cleared first so only the outcome of this call remains.
            SolicitorNotAssignedIssue.Assert(False, Me)
            PlanStageNotDefinedIssue.Assert(False, Me)
            ' The type may only be set from empty. For example, "" to "A" is kept, while "A" to
            ' "B" or "A" to "" is reverted to "A".
            If (PrevValue.Length > 0 AndAlso MovesPlanTypeString.Length = 0) OrElse (MovesPlanTypeString.Length > 0 AndAlso PrevValue.Length <> 0 AndAlso PrevValue <> MovesPlanTypeString) Then
                MovesPlanType.Code = PrevValue
            Else
                ' An accepted non-empty type refreshes its plan type info before stages are read.
                If MovesPlanTypeString.Length <> 0 Then 'Plan Type is valid. Check if the plan has active moves stage.
                    Me.PlanTypeInfo.Container.Fill(False, True, False)
                    ' Only new plans get an initial stage; saved plans keep theirs.
                    If Me.ObjectState = BusinessObjectState.NewObject Then
                        If PlanTypeInfo.HasActiveMovesStage Then
                            'Sort by SortOrder
                            PlanTypeInfo.Stages.Sort("SortOrder", System.ComponentModel.ListSortDirection.Ascending)

                            'Assign the first moves stage code of this type to the plan
                            MovesPlanStageCode.Code = PlanTypeInfo.Stages.Item(0).MovesStageCodeString
                            ' The status date moves to today along with the initial stage.
                            MovesPlanStatusDate = [Global].App.ServerDateTime.Date
                        Else
                            ' A type with no active moves stage can't give the plan a stage, so
                            ' the user is told.
                            PlanStageNotDefinedIssue.Assert(True, Me)
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Asks the owning collection whether the prospect already has a plan of this type, raising
        ''' PlanAlreadyExistsIssue when it does; an empty type is never a duplicate.
        ''' </summary>
        Private Function IsPlanTypeAlreadAssigned(ByVal PlanType As String) As Boolean
            Dim blnPlanTypeAlreadyAssigned As Boolean = False
            PlanAlreadyExistsIssue.Assert(False, Me)
            If PlanType.Length > 0 Then
                ' Assumes the container is an IFundRaisingProspectMovesPlans; the check runs
                ' against that collection's PlanExistsForProspect.
                Dim MovesPlans As IFundRaisingProspectMovesPlans = Me.Container
                If MovesPlans.PlanExistsForProspect(Me.MasterCustomerId, Me.SubCustomerId, PlanType, True) Then
                    PlanAlreadyExistsIssue.Assert(True, Me)
                    blnPlanTypeAlreadyAssigned = True
                End If
            End If
            Return blnPlanTypeAlreadyAssigned
        End Function

        ''' <summary>
        ''' Called before the base id changes, so FundRaisingMovesPlanTemplateId here is still the
        ''' old template. A zero or unchanged id is valid without a prompt.
        ''' </summary>
        Private Function IsTemplateValid(ByVal PlanTemplateID As Long) As Boolean
            Dim isValid As Boolean = True
            TemplateAlreadyAssignedIssue.Assert(False, Me)
            TasksCannotBeChangedIssue.Assert(False, Me)
            If PlanTemplateID > 0 AndAlso PlanTemplateID <> Me.FundRaisingMovesPlanTemplateId Then
                ' Make sure they have not already started doing something with the tasks.
                If CompletedFlag Then
                    TasksCannotBeChangedIssue.Assert(True, Me)
                    isValid = False
                Else
                    ' The change needs confirmation; until the issue has a response the result is
                    ' False.
                    TemplateAlreadyAssignedIssue.Assert(True, Me)
                    Dim key As String = TemplateAlreadyAssignedIssue.GetKey(Me)
                    If Me.ValidationIssues.Item(key).Responded Then
                        ' This issue expects OK, unlike the solicitor confirmation, which expects
                        ' Yes; OK removes the old tasks before new ones are built.
                        If Me.ValidationIssues.Item(key).Response.StandardResponseValue = StandardResponseEnum.OK Then
                            'Move tasks to based on the new template.
                            RemoveOldTasks(Me.FundRaisingMovesPlanTemplateId)
                            isValid = True
                        Else
                            isValid = False
                        End If
                        ' Removed after a response so the next template change asks again.
                        Me.ValidationIssues.Remove(key)
                    Else
                        isValid = False
                    End If
                End If
            End If
            Return isValid
        End Function

        ''' <summary>
        ''' Removes every task, from the last index down to zero, so removal never shifts an index
        ''' still to be visited.
        ''' </summary>
        Private Function RemoveOldTasks(ByVal PlanTemplateID As Long) As Boolean
            For i As Integer = Me.Tasks.Count - 1 To 0 Step -1
                Me.Tasks.RemoveAt(i)
            Next
        End Function

        ''' <summary>
        ''' Adds a team row making the current solicitor active for this prospect from today, with
        ''' the plan's campaign and fund.
        ''' </summary>
        Private Sub CreateSolicitorCustomerTeamRecord()

            Dim SolicitorCustomerTeam As IFundRaisingCustomerSolicitorTeam = Me.SolicitorTeams.AddNew()
            With SolicitorCustomerTeam
                .MasterCustomerId = Me.MasterCustomerId
                .SubCustomerId = Me.SubCustomerId
                .SolicitorMasterCustomer = SolicitorMastCustId
                .SolicitorSubCustomer = SolicitorSubCustId
                .BeginDate = [Global].App.ServerDateTime.Date
                .ActiveFlag = True
                .Campaign = Campaign
                .Fund = Fund
                ' The comment reads "Assigned to", the plan type string, "on" and the begin date
                ' in the current culture's short date format.
                .Comments = "Assigned to " & MovesPlanTypeString & " on " & (.BeginDate.ToShortDateString)
            End With
        End Sub

        ''' <summary>
        ''' Records the current stage, status date and solicitor as a stage history row for this
        ''' plan.
        ''' </summary>
        Private Sub CreatePlanStageHistoryRecord()
            Dim PlanStageHistoryRecord As IFundRaisingProspectMovesPlanStage = Nothing
            ' Reuses the first stage row not yet saved, so repeated Validate calls before a save
            ' update one history row rather than adding more.
            For Each stageRecord As IFundRaisingProspectMovesPlanStage In MovesStages
                If stageRecord.ObjectState = BusinessObjectState.NewObject Then
                    PlanStageHistoryRecord = stageRecord
                    Exit For
                End If
            Next

            If PlanStageHistoryRecord Is Nothing Then
                PlanStageHistoryRecord = MovesStages.AddNew()
            End If

            With PlanStageHistoryRecord
                .FundRaisingProspectMovesPlanId = FundRaisingProspectMovesPlanId
                .SolicitorMasterCustomerId = SolicitorMastCustId
                .SolicitorSubCustomerID = SolicitorSubCustId
                .MovesStageCode.Code = MovesPlanStageCodeString
                .MovesStageDate = MovesPlanStatusDate
            End With
        End Sub

        ''' <summary>
        ''' Finds or creates both directions of the prospect/lead volunteer relationship, reopens
        ''' ended ones, cross-links their reciprocal ids and adds save commands only for rows that
        ''' changed.
        ''' </summary>
        Private Sub AddLeadVolunteerRelationshipRequest(Request As IRequestSet, VolunteerMasterCustomerId As String, VolunteerSubCustomerId As Integer)
            Dim relationship1 As ICustomerRelationship = GetRelationship(MasterCustomerId, SubCustomerId, VolunteerMasterCustomerId, CStr(VolunteerSubCustomerId), "Moves Plan Prospect", "Lead Volunteer")
            ' The reverse direction swaps the customers and the two codes.
            Dim relationship2 As ICustomerRelationship = GetRelationship(VolunteerMasterCustomerId, VolunteerSubCustomerId, MasterCustomerId, CStr(SubCustomerId), "Lead Volunteer", "Moves Plan Prospect")

            If relationship1 IsNot Nothing Then
                ' Date.MinValue means no end date, so assigning it reopens the relationship.
                If relationship1.EndDate <> Date.MinValue Then
                    relationship1.EndDate = Date.MinValue
                End If

                If relationship2 IsNot Nothing Then
                    ' Links each row to the other's id only when they differ, so an already-linked
                    ' pair stays clean.
                    If relationship1.ReciprocalId <> relationship2.CustomerRelationshipId Then
                        relationship1.ReciprocalId = relationship2.CustomerRelationshipId
                    End If
                End If
                ' Only changed rows add commands; an untouched existing pair adds nothing.
                If relationship1.IsDirty Then
                    Request.Add(relationship1.GetCommands())
                End If
            End If

            If relationship2 IsNot Nothing Then
                If relationship2.EndDate <> Date.MinValue Then
                    relationship2.EndDate = Date.MinValue
                End If
                If relationship1 IsNot Nothing Then
                    If relationship2.ReciprocalId <> relationship1.CustomerRelationshipId Then
                        relationship2.ReciprocalId = relationship1.CustomerRelationshipId
                    End If
                End If
                If relationship2.IsDirty Then
                    Request.Add(relationship2.GetCommands())
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns Nothing when the code pair is not active in setup; otherwise the first open
        ''' relationship, the last one found when all have end dates, or a new one begun today.
        ''' </summary>
        Private Function GetRelationship(MasterCustomerId As String, SubCustomerId As Integer, RelatedMasterCustomerId As String, RelatedSubCustomerId As String, RelationshipCode As String, ReciprocalCode As String) As ICustomerRelationship
            Dim relationship As ICustomerRelationship = Nothing

            ' IsActiveRelationship queries setup each time this is called.
            If Not IsActiveRelationship(RelationshipCode, ReciprocalCode) Then
                Return Nothing
            End If

            Dim relationships As ICustomerRelationships = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerRelationships"), ICustomerRelationships)
            With relationships
                .Filter.Add("MasterCustomerId", MasterCustomerId)
                .Filter.Add("SubCustomerId", CType(SubCustomerId, String))
                .Filter.Add("RelationshipType", "Fundraising")
                .Filter.Add("RelationshipCode", RelationshipCode)
                .Filter.Add("ReciprocalCode", ReciprocalCode)
                .Filter.Add("RelatedMasterCustomerId", RelatedMasterCustomerId)
                .Filter.Add("RelatedSubCustomerId", RelatedSubCustomerId)
                ' Limits to relationships with no end date or ending today or later; the date is
                ' converted with CStr, so its text follows the current culture.
                .Filter.Add(New FilterItem("End_Date is null or End_Date >= " & QuoteString(CStr([Global].App.ServerDateTime.Date))))
                .Fill()
            End With

            If relationships.Count > 0 Then
                ' The For Each reuses the declared variable, so with no open-ended row it keeps
                ' the last row visited.
                For Each relationship In relationships
                    If relationship.EndDate = Date.MinValue Then
                        Exit For
                    End If
                Next
            Else
                ' AddNew on the filtered collection creates the relationship; it is saved only
                ' when the caller adds its commands.
                relationship = relationships.AddNew
                With relationship
                    .MasterCustomerId = MasterCustomerId
                    .SubCustomerId = SubCustomerId
                    .RelatedMasterCustomerId = RelatedMasterCustomerId
                    .RelatedSubCustomerId = CInt(RelatedSubCustomerId)

                    .RelationshipType = .RelationshipType.List("Fundraising").ToCodeObject
                    .RelationshipCode = .RelationshipCode.List(RelationshipCode).ToCodeObject
                    .ReciprocalCode = .ReciprocalCode.List(ReciprocalCode).ToCodeObject
                    .BeginDate = [Global].App.ServerDateTime.Date
                End With
            End If

            Return relationship
        End Function

        ''' <summary>
        ''' For a saved plan whose lead volunteer was cleared or changed from its loaded value,
        ''' looks up the relationship to end and prompts the user once.
        ''' </summary>
        Private Sub EndVolunteerRelationship()
            Dim OldLeadVolunteerMasterCustomerId As String = String.Empty
            Dim OldLeadVolunteerSubCustomerId As Integer
            ' New plans have no saved volunteer relationship to end.
            If Not IsNewObjectFlag Then
                If Not String.IsNullOrEmpty(CType(GetOriginalPropertyValue("LeadVolunteerMasterCustomerId"), String)) Then
                    OldLeadVolunteerMasterCustomerId = CType(GetOriginalPropertyValue("LeadVolunteerMasterCustomerId"), String)
                    OldLeadVolunteerSubCustomerId = CType(GetOriginalPropertyValue("LeadVolunteerSubCustomerId"), Integer)
                End If
                If OldLeadVolunteerMasterCustomerId.Length > 0 Then
                    'if the user is changing or ended the lead volunteer, raise the issue to prompt the user if he wants to end relationship between prosect and volunteer
                    If LeadVolunteerMasterCustomerId.Length = 0 OrElse OldLeadVolunteerMasterCustomerId <> LeadVolunteerMasterCustomerId OrElse OldLeadVolunteerSubCustomerId <> LeadVolunteerSubCustomerId Then
                        ' The lookup and prompt happen only once; later assignments while the
                        ' issue exists reuse the stored ids.
                        If Not ValidationIssues.Contains(EndRelationshipIssue.GetKey(Me)) Then
                            ' Fills _PrimaryRelationship and _ReciprocalRelationship by reference;
                            ' they keep their earlier values when no row comes back.
                            GetCurrentVolunteerRelationshipToEnd(_PrimaryRelationship, _ReciprocalRelationship)
                            If _PrimaryRelationship > 0 Then
                                ' No prompt when no open relationship was found.
                                EndRelationshipIssue.Assert(True, Me, "Do you want to end the relationship between the prospect and the volunteer?")
                            End If
                        End If

                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Reads the first open "Moves Plan Prospect"/"Lead Volunteer" relationship between the
        ''' prospect and the lead volunteer saved on this plan's database row, but only when no
        ''' other plan of the prospect uses the same volunteer.
        ''' </summary>
        Private Sub GetCurrentVolunteerRelationshipToEnd(ByRef PrimaryRelationship As Long, ByRef ReciprocalRelationship As Long)
            Dim sb As New StringBuilder
            With sb
                .AppendLine(" select top 1 a.cus_relationship_id, a.reciprocal_id ")
                .AppendLine(" from cus_relationship a with (nolock), fnd_prospect_moves_plan b with (nolock)  ")
                .AppendLine(" where a.master_customer_id = b.master_customer_id and a.sub_customer_id = b.sub_customer_id ")
                .AppendLine(" and a.related_master_customer_id = b.lead_volunteer_mast_cust_id ")
                .AppendLine(" and a.related_sub_customer_id = b.lead_volunteer_sub_cust_id and a.relationship_type = 'Fundraising' ")
                .AppendLine(" and a.relationship_code = 'Moves Plan Prospect' and a.reciprocal_code = 'Lead Volunteer' and a.end_date is null ")
                .AppendLine(" and not exists (select 1 from fnd_prospect_moves_plan c with (nolock) where c.fnd_prospect_moves_plan_id <> ")
                .AppendLine(" b.fnd_prospect_moves_plan_id and c.master_customer_id = b.master_customer_id ")
                .AppendLine(" and c.sub_customer_id = b.sub_customer_id and c.lead_volunteer_mast_cust_id = b.lead_volunteer_mast_cust_id ")
                .AppendLine(" and c.lead_volunteer_sub_cust_id = b.lead_volunteer_sub_cust_id) ")
                .AppendLine(" and b.fnd_prospect_moves_plan_id= ")
                ' The plan id is appended as a number, closing the WHERE clause.
                .AppendLine(FundRaisingProspectMovesPlanId.ToString())

            End With
            Dim result As IResultSet = [Global].App.GetData(New SimpleRequest("T1", sb.ToString, Nothing))
            Dim dataSet As DataSet = result.Unpack
            ' Exactly one table with one row of two columns is required; anything else leaves both
            ' ByRef arguments unchanged.
            If dataSet IsNot Nothing AndAlso dataSet.Tables.Count = 1 AndAlso dataSet.Tables(0).Rows.Count = 1 AndAlso dataSet.Tables(0).Columns.Count = 2 Then
                PrimaryRelationship = CType(dataSet.Tables(0).Rows(0)(0), Long)
                ReciprocalRelationship = CType(dataSet.Tables(0).Rows(0)(1), Long)
            End If
        End Sub

        ''' <summary>
        ''' Adds an update that end-dates one relationship with the application server's short date
        ''' string; ids of zero or less add nothing.
        ''' </summary>
        Private Sub AddCommandforEndRelationship(Request As IRequestSet, RelationshipId As Long)
            'end date the relationship with the given id
            Dim updateRelationshipSql As New StringBuilder
            If RelationshipId > 0 Then
                With updateRelationshipSql
                    .Append("update CUS_RELATIONSHIP set END_DATE=")
                    .Append(QuoteString([Global].App.ServerDateTime.ToShortDateString))
                    .Append(" , MODOPER=")
                    .Append(QuoteString([Global].Personas(Me.OrganizationId, Me.OrganizationUnitId).UserId.ToUpper))
                    .Append(" ,MODDATE=")
                    .Append(" getdate()")
                    .Append(" WHERE CUS_RELATIONSHIP_ID=")
                    .Append(RelationshipId.ToString)
                End With
                ' The request name includes the id, so the primary and reciprocal updates get
                ' different names.
                Request.Add(New SimpleRequest("Update" & RelationshipId.ToString, updateRelationshipSql.ToString, Nothing))
            End If
        End Sub

        ''' <summary>
        ''' CompletedFlag follows the status code's setup: True only when the FND MOVES_PLAN_STATUS
        ''' application code has Option1 "Y", after trimming and upper-casing.
        ''' </summary>
        Private Sub SetCompletedFlag()
            Dim CompileFlag As Boolean
            ' An empty status, or a code missing from the cache, leaves CompileFlag at False.
            If Me.MovesPlanStatusCodeString.Length > 0 Then
                Dim APCObj As CALNENIX.API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "MOVES_PLAN_STATUS", Me.MovesPlanStatusCodeString)
                CompileFlag = If(APCObj IsNot Nothing AndAlso APCObj.Option1.Trim.ToUpper = "Y", True, False)
            End If
            ' Assigned only when the value differs.
            If Me.CompletedFlag <> CompileFlag Then
                Me.CompletedFlag = CompileFlag
            End If
        End Sub

        ''' <summary>
        ''' True only when the query returns exactly one row for an active fundraising relationship
        ''' type and an active code with this reciprocal code; no row or several rows give False.
        ''' </summary>
        Private Function IsActiveRelationship(RelationshipCode As String, ReciprocalCode As String) As Boolean
            Dim sb As New StringBuilder
            With sb
                .AppendLine(" select 1 from cus_relationship_type a with (nolock), cus_relationship_code b with (nolock) ")
                .AppendLine(" where a.relationship_type = b.relationship_type and a.active_flag = 'Y' and b.active_flag = 'Y' ")
                .AppendLine(" and a.relationship_type = 'fundraising' and b.relationship_code = ")
                .AppendLine(QuoteString(RelationshipCode))
                .AppendLine(" and b.reciprocal_code = ")
                .AppendLine(QuoteString(ReciprocalCode))
            End With

            Dim result As IResultSet = [Global].App.GetData(New SimpleRequest("T1", sb.ToString, Nothing))
            Dim dataSet As DataSet = result.Unpack
            Return If(dataSet IsNot Nothing AndAlso dataSet.Tables.Count = 1 AndAlso dataSet.Tables(0).Rows.Count = 1, True, False)
        End Function

        ''' <summary>
        ''' Builds one DELETE for every colon-separated id in ReciprocalIDs, then empties
        ''' ReciprocalIDs so the delete is emitted once.
        ''' </summary>
        Private Function GetDeleteCommandsForReciprocalRelationships() As IRequest
            Dim deleteStringBuilder As SimpleRequest = Nothing
            Dim sql As String

            sql = ""
            For i As Integer = 0 To ReciprocalIDs.Split(":"c).Length - 1
                Dim reciprocalId As Long = 0
                ' A part that does not parse stays 0. For example, "12:34" gives "DELETE FROM
                ' CUS_RELATIONSHIP WHERE CUS_RELATIONSHIP_ID IN (12, 34) ".
                Long.TryParse(ReciprocalIDs.Split(":"c)(i), reciprocalId)
                If sql = "" Then
                    sql = "DELETE FROM CUS_RELATIONSHIP WHERE CUS_RELATIONSHIP_ID IN (" & reciprocalId.ToString
                Else
                    sql = sql & ", " & reciprocalId.ToString
                End If
            Next
            ' Split returns at least one element, so the closing parenthesis and the request are
            ' added on every call.
            If ReciprocalIDs.Split(":"c).Length > 0 Then
                sql = sql & ") "
                deleteStringBuilder = New SimpleRequest("Delete Reciprocal Relationships", sql, Nothing)
                ReciprocalIDs = ""
            End If
            Return deleteStringBuilder

        End Function


#End Region

    End Class
End Namespace
