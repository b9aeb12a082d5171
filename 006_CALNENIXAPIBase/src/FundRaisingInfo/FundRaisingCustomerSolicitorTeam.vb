' Models one assignment of a fundraising prospect to a solicitor and team, extending a generated
' base class. Each overridden key setter (active flag, begin and end date, team, solicitor number)
' re-runs the duplicate-team check only when the value really changes, and Team also drives
' whether TeamClassCode is read-only. Validate checks date order and that a solicitor parent, team
' or prospect is present, and for new rows asks whether the prospect already has another active
' assignment, in memory or in FND_CUSTOMER_SOLICITOR_TEAM. A "No" answer to that question is held
' in a private flag that GetCommands later consumes to queue SQL that deletes future assignments
' and ends current ones and their customer relationships. GetCommands also creates or links the
' paired Prospect/Solicitor relationships for new rows, and ends them when a solicitor parent's
' end-relationship issue was answered "No".
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace FundRaisingInfo
	<Serializable()> _
	Public Class FundRaisingCustomerSolicitorTeam
		Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingCustomerSolicitorTeam

		''' <summary>
		''' Set to True only in ValidateProspectAssignedToOtherSolicitorIssue when the user answers
		''' No; GetCommands reads it and resets it to False, so the ending commands are queued for
		''' one save only.
		''' </summary>
		Private _EndExistingSolicitorProspectRelationshipFlag As Boolean = False
		''' <summary>
		''' Cache for ProspectTotalGiving; Nothing means not yet computed, so the giving analysis
		''' runs at most once per instance once a prospect is present, even when the result is 0.
		''' </summary>
		Private _decProspectTotalGiving As Decimal?

		''' <summary>
		''' Lets the base class restore its state during deserialization; this class adds nothing to
		''' the serialized data.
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

		''' <summary>
		''' Falls back to an empty string rather than Nothing when no solicitor customer is loaded,
		''' so callers can display or compare the name without a null check.
		''' </summary>
		Public Overrides ReadOnly Property SolicitorLastFirstName As String
			Get
				Dim strSolicitorName As String = String.Empty

				If SolicitorCustomer IsNot Nothing Then
					strSolicitorName = SolicitorCustomer.LastFirstName
				End If

				Return strSolicitorName
			End Get
		End Property

		''' <summary>
		''' Same fallback as SolicitorLastFirstName, taken from the prospect (FundRaisingCustomer)
		''' instead of the solicitor.
		''' </summary>
		Public Overrides ReadOnly Property ProspectLastFirstName As String
			Get
				Dim strProspectName As String = String.Empty

				If FundRaisingCustomer IsNot Nothing Then
					strProspectName = FundRaisingCustomer.LastFirstName
				End If

				Return strProspectName
			End Get
		End Property

		Public Overrides Property ActiveFlag As Boolean
			Get
				Return MyBase.ActiveFlag
			End Get
			Set(value As Boolean)
				' The old value is read before the base setter runs and compared after it, so the
				' duplicate check fires only on a real change; setting True over True does nothing
				' extra.
				Dim valOld As Boolean = MyBase.ActiveFlag
				MyBase.ActiveFlag = value
				If valOld <> MyBase.ActiveFlag Then
					ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
				End If

			End Set
		End Property
		''' <summary>
		''' Gets or sets a DateTime that gives the date on which the person or organization begins prospecting Fundraising. 
		''' </summary>
		Public Overrides Property BeginDate As Date
			Get
				Return MyBase.BeginDate
			End Get
			Set(value As Date)
				' Like ActiveFlag, the old value is captured before the base setter so the change
				' test below compares before and after.
				Dim valOld As Date = MyBase.BeginDate

				If Not IsNewObjectFlag AndAlso SolicitorGoals.Count > 0 Then
				End If

				MyBase.BeginDate = value

				' Dates are compared as short date strings, so only a change of calendar day
				' re-runs the duplicate check; moving from 09:00 to 17:00 on the same day does
				' not.
				If Not StringsEqual(valOld.ToShortDateString, MyBase.BeginDate.ToShortDateString) Then
					ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets a DateTime that gives the date on which the person or organization stops prospecting Fundraising.
		''' </summary>
		Public Overrides Property EndDate As Date
			Get
				Return MyBase.EndDate
			End Get
			Set(value As Date)
				' EndDate equal to Date.MinValue means an open-ended assignment throughout this
				' class, both in validation and in the duplicate queries.
				Dim valOld As Date = MyBase.EndDate

				'There is no need to prevent altering the End date of a solicitor with goals history.
				If Not IsNewObjectFlag Then
				End If

				MyBase.EndDate = value

				' Same day-level comparison as BeginDate: a time-only change leaves the duplicate
				' issue as it was.
				If Not StringsEqual(valOld.ToShortDateString, MyBase.EndDate.ToShortDateString) Then
					ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
				End If

			End Set
		End Property
		''' <summary>
		''' Gets or sets a String that indicates the identifier of the team with which the prospect is working.
		''' </summary>
		Public Overrides Property Team As String
			Get
				Return MyBase.Team
			End Get
			Set(value As String)
				' Captured before the base setter so the change test at the end of the setter can
				' compare old and new team ids.
				Dim valOld As String = MyBase.Team
				MyBase.Team = value

				'Clear Code Thru Proxy Object when Change
				If String.IsNullOrEmpty(value) AndAlso Not String.IsNullOrEmpty(TeamClassCodeString) Then
					TeamClassCode = New Code()
				End If

				' Runs on every set, even when the value is unchanged, so the read-only state of
				' TeamClassCode always follows Team.
				SetTeamRoleCodeReadOnly()

				' Team is also the message argument of the duplicate issue, so a changed team
				' re-asserts it with the new id.
				If Not StringsEqual(valOld, MyBase.Team) Then
					ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
				End If

			End Set
		End Property
		''' <summary>
		''' Gets or sets a String that comprises the first six digits of the customer number.
		''' </summary>
		Public Overrides Property SolicitorMasterCustomer As String
			Get
				Return MyBase.SolicitorMasterCustomer
			End Get
			Set(value As String)
				' Any change to either half of the solicitor's customer number can create or
				' remove a duplicate, so both setters re-run the check.
				Dim valOld As String = MyBase.SolicitorMasterCustomer
				MyBase.SolicitorMasterCustomer = value

				If Not StringsEqual(valOld, MyBase.SolicitorMasterCustomer) Then
					ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
				End If
			End Set
		End Property

		''' <summary>
		''' Gets or sets an Integer that is the last three digits of the customer number.
		''' </summary>
		Public Overrides Property SolicitorSubCustomer As Integer
			Get
				Return MyBase.SolicitorSubCustomer
			End Get
			Set(value As Integer)
				Dim intOld As Integer = MyBase.SolicitorSubCustomer
				MyBase.SolicitorSubCustomer = value

				' SolicitorSubCustomer returns the base value, so this compares the old and new
				' values after the set.
				If intOld <> SolicitorSubCustomer Then
					ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
				End If
			End Set
		End Property


		''' <summary>
		''' This method is called after the business object has filled with data from the server.
		''' </summary>
		Public Overrides Sub OnFillComplete()
			' The read-only state of TeamClassCode is recomputed from the loaded Team once the
			' fill has finished.
			MyBase.OnFillComplete()
			SetTeamRoleCodeReadOnly()
		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()
			' Defaults may set or clear Team, so the read-only state is recomputed after them.
			SetTeamRoleCodeReadOnly()
		End Sub

		Public Overrides Sub Validate()
			MyBase.Validate()
			' Checks run only for added or modified rows; unchanged and deleted rows skip
			' validation here.
			If SourceRow.RowState = DataRowState.Added OrElse SourceRow.RowState = DataRowState.Modified Then

				Dim Solicitor As CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor = Nothing

				Dim ErrMsg As String
				'We are in the Solicitor Context.
				If ParentObject IsNot Nothing And TypeOf ParentObject Is CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor Then
					Solicitor = DirectCast(ParentObject, CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor)
					ErrMsg = "Invalid Team entered."
				Else
					ErrMsg = "Solicitor Team requires either a valid Team or a Valid Fundraising customer."
				End If

				' The date issue is asserted when an end date is set and earlier than the begin
				' date, e.g. begin on the 10th and end on the 5th; an open end never fails. The
				' team issue is asserted when, under a solicitor parent, a team id is entered but
				' TeamInfo did not resolve, or when there is no solicitor parent, no TeamInfo and
				' no prospect at all.
				StartDateLessThenEndDate.Assert(
					(EndDate <> Date.MinValue AndAlso EndDate < BeginDate),
					  Me)
				'-----
				' We have to have a solicitor and a prospect.  If this object is not created in the context of the Solicitor, then there MUST BE a FundraisingCustomer object.
				'-----
				InvalidSolicitorTeamIssue.Assert((Not Solicitor Is Nothing AndAlso Team.Length > 0 AndAlso Me.TeamInfo Is Nothing) _
					OrElse Not (Not Solicitor Is Nothing OrElse Not Me.TeamInfo Is Nothing OrElse Not Me.FundRaisingCustomer Is Nothing), Me, ErrMsg)

				' Only new rows check for another active assignment of the same prospect; existing
				' rows were checked when they were created.
				If IsNewObjectFlag Then
					ValidateProspectAssignedToOtherSolicitorIssue()
				End If
				' Removes a duplicate-team issue that the user has answered No to, so it does not
				' remain in ValidationIssues after validation.
				HandleUserResponseOnDuplicateTeamAssignment()
			End If
		End Sub
		''' <summary>
		''' Gets if this business object can be deleted from the database.
		''' </summary>
		Public Overrides ReadOnly Property CanDelete As Boolean
			Get
				' Before reporting the row deletable, both issues are asserted with False so
				' neither stays raised for a row that is going away.
				If MyBase.CanDelete Then
					ProspectAssignedToOtherSolicitorIssue.Assert(False, Me)
					DuplicateTeamAssignedtoSameSolicitorIssue.Assert(False, Me, "")
					Return True
				Else
					Return False
				End If
			End Get
		End Property

		''' <summary>
		''' An answered issue (any response but Cancel) is removed and marks this pass as handled; a
		''' No also sets the flag that makes GetCommands end the other assignments. The conflict is
		''' then recomputed, and the issue is raised only when no answer was handled in this pass
		''' and none is pending. E.g. a Yes answer removes the issue and is not re-asked in the same
		''' pass, while a Cancel leaves the issue in place and so it is not raised a second time.
		''' </summary>
		Public Overrides Sub ValidateProspectAssignedToOtherSolicitorIssue()
			Dim bValidationIssueExistCheckFlag As Boolean = False
			Dim bIssueAsserted As Boolean = False
			Dim strKey As String = String.Empty

			strKey = ProspectAssignedToOtherSolicitorIssue.GetKey(Me)

			' A Cancel response is treated like no answer: the issue stays and the flag is
			' untouched.
			If ValidationIssues.Contains(strKey) AndAlso ValidationIssues(strKey).Responded AndAlso Not ValidationIssues(strKey).Response.StandardResponseValue = StandardResponseEnum.Cancel Then
				If ValidationIssues(strKey).Response.StandardResponseValue = StandardResponseEnum.No Then
					_EndExistingSolicitorProspectRelationshipFlag = True
				End If
				ValidationIssues.Remove(ValidationIssues(strKey))
				bValidationIssueExistCheckFlag = True
			End If

			bIssueAsserted = IsProspectAssignedToOtherSolicitor()

			' Skipping the re-assert right after removing an answered issue keeps the user from
			' being asked again in the same validation.
			If Not bValidationIssueExistCheckFlag AndAlso Not ValidationIssues.Contains(strKey) Then
				ProspectAssignedToOtherSolicitorIssue.Assert(bIssueAsserted, Me)
			End If
			' When no conflict exists any more, the issue is withdrawn even if it was raised
			' earlier.
			If Not bIssueAsserted Then
				ProspectAssignedToOtherSolicitorIssue.Assert(False, Me)
			End If
		End Sub

		''' <summary>
		''' True when another team row for the same organization, unit and prospect (a different
		''' team id) is active, has begun by today's server date and is open-ended or ends today or
		''' later. The containing collection is checked first; the database is queried only when
		''' nothing matches in memory. Solicitor ids are not compared, so another row for the same
		''' solicitor also counts.
		''' </summary>
		Public Overrides Function IsProspectAssignedToOtherSolicitor() As Boolean
			Dim bIsProspectAssignedToOtherSolicitor As Boolean = False
			Dim FeeOrOtherSourceDataDS As DataSet = Nothing
			If Not Container Is Nothing AndAlso TypeOf Container Is FundRaisingCustomerSolicitorTeams Then
				Dim SolicitorTeams As FundRaisingCustomerSolicitorTeams = CType(Container, FundRaisingCustomerSolicitorTeams)
				' Not (... FirstOrDefault() Is Nothing) turns "some matching row exists" into
				' True.
				bIsProspectAssignedToOtherSolicitor = Not (From objTeam In SolicitorTeams
														  Let objSolicitorTeam = CType(objTeam, FundRaisingCustomerSolicitorTeam)
														  Where objSolicitorTeam.OrganizationId = Me.OrganizationId _
														  AndAlso objSolicitorTeam.OrganizationUnitId = Me.OrganizationUnitId _
														  AndAlso objSolicitorTeam.MasterCustomerId = Me.MasterCustomerId _
														  AndAlso objSolicitorTeam.SubCustomerId = Me.SubCustomerId _
														  AndAlso objSolicitorTeam.FundRaisingCustomerSolicitorTeamId <> Me.FundRaisingCustomerSolicitorTeamId _
														  AndAlso objSolicitorTeam.BeginDate.Date <= [Global].App.ServerDateTime.Date _
														  AndAlso (objSolicitorTeam.EndDate.Date = Date.MinValue.Date OrElse objSolicitorTeam.EndDate.Date >= [Global].ServerDateTime.Date) _
														  AndAlso objSolicitorTeam.ActiveFlag).FirstOrDefault() Is Nothing
			End If
			If Not bIsProspectAssignedToOtherSolicitor Then
				FeeOrOtherSourceDataDS = GetProspectAssignedToOtherSolicitor()
				' A database match counts only when the returned DataSet has exactly one table
				' holding at least one row.
				bIsProspectAssignedToOtherSolicitor = (FeeOrOtherSourceDataDS IsNot Nothing AndAlso FeeOrOtherSourceDataDS.Tables.Count = 1 AndAlso FeeOrOtherSourceDataDS.Tables("FND_CUSTOMER_SOLICITOR_TEAM").Rows.Count > 0)
			End If
			Return bIsProspectAssignedToOtherSolicitor
		End Function

		''' <summary>
		''' Database counterpart of the in-memory test in IsProspectAssignedToOtherSolicitor, using
		''' the database clock (GETDATE()) and a NULL END_DATE for open-ended rows. Returns the
		''' unpacked DataSet unchanged; the caller decides what counts as a match.
		''' </summary>
		Public Overrides Function GetProspectAssignedToOtherSolicitor() As DataSet
			Dim CmdText As New StringBuilder
			With CmdText
				.AppendLine(" SELECT	FND_CUSTOMER_SOLICITOR_TEAM_ID, SOLICITOR_MAST_CUST, SOLICITOR_SUB_CUST ")
				.AppendLine(" FROM	FND_CUSTOMER_SOLICITOR_TEAM (NOLOCK) ")
				.AppendLine(" WHERE 	FND_CUSTOMER_SOLICITOR_TEAM.ORG_ID = " & QuoteString(OrganizationId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ORG_UNIT_ID = " & QuoteString(OrganizationUnitId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.MASTER_CUSTOMER_ID = " & QuoteString(MasterCustomerId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.SUB_CUSTOMER_ID = " & SubCustomerId)
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.FND_CUSTOMER_SOLICITOR_TEAM_ID <> " & FundRaisingCustomerSolicitorTeamId)
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.BEGIN_DATE <= GETDATE() ")
				.AppendLine(" AND	(FND_CUSTOMER_SOLICITOR_TEAM.END_DATE IS NULL OR FND_CUSTOMER_SOLICITOR_TEAM.END_DATE >= GETDATE()) ")
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ACTIVE_FLAG = 'Y'")
			End With
			' The request is sent and unpacked straight away through the application data service,
			' not queued with the save.
			Dim request As IRequest = New SimpleRequest("FND_CUSTOMER_SOLICITOR_TEAM", CmdText.ToString)
			Dim Result As IResultSet = [Global].App.GetData(request)
			Dim ResultDS As DataSet = Result.Unpack
			Return ResultDS
		End Function

		''' <summary>
		''' Raises the duplicate issue when a duplicate appears and none is pending, and withdraws
		''' it when a pending one no longer applies; in all other cases the issue is left as is. An
		''' issue the user has answered No to is then removed.
		''' </summary>
		Private Sub ValidateDuplicateTeamAssignedtoSameSolicitorIssue()
			Dim strKey As String = String.Empty
			Dim bIsDuplicateTeam As Boolean = False
			strKey = DuplicateTeamAssignedtoSameSolicitorIssue.GetKey(Me)
			bIsDuplicateTeam = IsDuplicateRecord()
			If bIsDuplicateTeam AndAlso Not ValidationIssues.Contains(strKey) Then
				DuplicateTeamAssignedtoSameSolicitorIssue.Assert(True, Me, Team)
			ElseIf (ValidationIssues.Contains(strKey) AndAlso Not bIsDuplicateTeam) Then

				DuplicateTeamAssignedtoSameSolicitorIssue.Assert(False, Me, Team)
			End If
			HandleUserResponseOnDuplicateTeamAssignment()
		End Sub

		Private Sub HandleUserResponseOnDuplicateTeamAssignment()
			Dim strKey As String = String.Empty
			Dim ocurrentIssue As IIssue = Nothing
			strKey = DuplicateTeamAssignedtoSameSolicitorIssue.GetKey(Me)
			' The lookup result is tested for Nothing below, covering the case where no duplicate
			' issue is pending.
			ocurrentIssue = ValidationIssues(strKey)
			If ocurrentIssue IsNot Nothing AndAlso ocurrentIssue.Responded AndAlso ocurrentIssue.Response.StandardResponseValue = StandardResponseEnum.No Then
				ValidationIssues.Remove(ocurrentIssue)
			End If
		End Sub

		''' <summary>
		''' Gets the pending requests that need to be transmitted to the server.
		''' </summary>
		''' <returns>A request set contain the requests.</returns>
		Public Overrides Function GetCommands() As IRequestSet
			Dim objEndRelationship As EndRelationshipIssue = Nothing

			' The row's own requests come first, then the moves-plan reassignment, relationship
			' creation or ending, and finally the commands that end other assignments; all go into
			' this one request set.
			Dim Request As DataAccess.RequestSet = CType(MyBase.GetCommands(), RequestSet)

			' A non-empty reassigned solicitor number moves this prospect's open moves plans from
			' the current solicitor to that one.
			If ReassignedSolicitorMasterCustomer.Length > 0 Then
				Request.Add(GetCommandforReassigningSolicitorForMovesPlan)
			End If

			Dim PrimaryRelationship As Long
			Dim ReciprocalRelationship As Long

			' Relationship work needs both the prospect and the solicitor master ids; with either
			' one missing or empty no relationship request is added.
			If Not MasterCustomerId Is Nothing AndAlso Not SolicitorMasterCustomer Is Nothing AndAlso MasterCustomerId.Length > 0 AndAlso SolicitorMasterCustomer.Length > 0 Then
				If IsNewObjectFlag Then
					AddProspectSolicitorRelationshipRequest(Request)
				Else
					' An existing row that has an end date, saved under a solicitor parent whose
					' EndRelationshipIssue was answered No, also ends the current
					' Prospect/Solicitor relationship pair on this row's EndDate.
					If EndDate > Date.MinValue AndAlso Not ParentObject Is Nothing AndAlso TypeOf ParentObject Is CALNENIX.API.FundRaisingInfo.IFundRaisingSolicitor _
						AndAlso ParentObject.ValidationIssues.Contains(CALNENIX.API.Base.FundRaisingInfo.EndRelationshipIssue.GetKey(ParentObject)) Then
						objEndRelationship = CType(ParentObject.ValidationIssues(CALNENIX.API.Base.FundRaisingInfo.EndRelationshipIssue.GetKey(ParentObject)), EndRelationshipIssue)
						If Not objEndRelationship Is Nothing Then
							If objEndRelationship.Responded AndAlso objEndRelationship.Response.StandardResponseValue = StandardResponseEnum.No Then
								' If the lookup finds nothing, both ids stay 0 and
								' AddCommandforEndRelationship adds no request for them.
								GetCurrentSolicitorRelationshipToEnd(PrimaryRelationship, ReciprocalRelationship)
								AddCommandforEndRelationship(Request, PrimaryRelationship)
								AddCommandforEndRelationship(Request, ReciprocalRelationship)
							End If
						End If
					End If
				End If
			End If
			' The flag comes from a No answer in validation. Future assignments are deleted before
			' current ones are ended, and the relationships of other solicitors are ended last;
			' resetting the flag keeps a second GetCommands call from queuing them again.
			If _EndExistingSolicitorProspectRelationshipFlag Then
				'---Issue Fix GMCM-3468-Solicitors need to delete all Team assignments with a begin date after the Server date
				AddCommandtoDeleteFutureProspectSolicitorAssignment(Request)
				AddCommandtoEndExistingProspectSolicitorAssignment(Request)
				AddCommandToEndExistingProspectSolicitorRelationship(Request)
				_EndExistingSolicitorProspectRelationshipFlag = False
			End If
			Return Request
		End Function

		''' <summary>
		''' Runs the organization unit's giving analysis filtered to this prospect and reads
		''' total_to_date_amount from the first row. A missing table, no rows, a missing column or
		''' an unparseable value all give 0, which is cached like any other result. With no prospect
		''' loaded it returns 0 without caching, so a later call after the prospect is set still
		''' computes.
		''' </summary>
		Public Overrides ReadOnly Property ProspectTotalGiving As Decimal
			Get
				Dim decTotalGiving As Decimal = 0
				If Not _decProspectTotalGiving.HasValue And Not Me.FundRaisingCustomer Is Nothing Then
					Dim ProspectId As ICustomer = Me.FundRaisingCustomer
					Dim strWhere As String = String.Format("cr.MASTER_CUSTOMER_ID = {0} AND cr.SUB_CUSTOMER_ID = {1}", QuoteString(ProspectId.MasterCustomerId), ProspectId.SubCustomerId)
					Dim GivingAnalysisDT As DataTable = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).ComputeFundGivingAnalysis(True, "Giving Analysis", strWhere, ProspectId.MasterCustomerId, ProspectId.SubCustomerId)
					' DataColumnCollection returns Nothing for an unknown column name, so a
					' missing column is caught here rather than failing on the read below.
					If Not GivingAnalysisDT Is Nothing AndAlso GivingAnalysisDT.Rows.Count > 0 AndAlso Not GivingAnalysisDT.Columns("total_to_date_amount") Is Nothing Then
						If Not Decimal.TryParse(GivingAnalysisDT.Rows(0)("total_to_date_amount").ToString(), decTotalGiving) Then
							decTotalGiving = 0
						End If
					End If
					_decProspectTotalGiving = decTotalGiving
				End If
				Return _decProspectTotalGiving.GetValueOrDefault()
			End Get
		End Property


		''' <summary>
		''' Adds two requests for each instance of relationship between a prospect and a solicitor
		''' </summary>
		''' <param name="Request">The request set that is to be populated with all the details of a relationship to be created between a solicitor and a prospect. There will be one instance of the relationship for which the solicitor is the prospect and the prospect is the solicitor.</param>
		Private Sub AddProspectSolicitorRelationshipRequest(ByVal Request As IRequestSet)
			'---There are four possibilities that we will need to handle:
			'---Both or either or the relationships (Solicitor-Prospect) AND (Prospect-Solicitor) exist and are active: If they are active, then the updated team will be saved as there are no changes that are required to the relationships. If they are not active (expired), then we will create a new relationship. If at some point, a relationship becomes active again, then the process of making only (Solicitor-Prospect) and (Prospect-Solicitor) relationship will be a manual process.
			'---Neither relationship exists or is active: We will create both relationship.
			Dim CustRelForProspect As ICustomerRelationship
			Dim CustRelForSolicitor As ICustomerRelationship

			' Each direction is looked up or created separately: prospect to solicitor coded
			' Prospect/Solicitor, and solicitor to prospect coded Solicitor/Prospect. Either may
			' be Nothing when that code pair is not active for the Fundraising type.
			CustRelForProspect = GetRelationship(MasterCustomerId, SubCustomerId, SolicitorMasterCustomer, CStr(SolicitorSubCustomer), "Prospect", "Solicitor")
			CustRelForSolicitor = GetRelationship(SolicitorMasterCustomer, SolicitorSubCustomer, MasterCustomerId, CStr(SubCustomerId), "Solicitor", "Prospect")

			' When both directions exist, each one's ReciprocalId is pointed at the other's
			' CustomerRelationshipId, which only marks it dirty when the link actually differs.
			If Not CustRelForProspect Is Nothing Then
				If Not CustRelForSolicitor Is Nothing Then
					If CustRelForProspect.ReciprocalId <> CustRelForSolicitor.CustomerRelationshipId Then
						CustRelForProspect.ReciprocalId = CustRelForSolicitor.CustomerRelationshipId
					End If
				End If
				' Only changed or newly created relationships add commands, so a pair that already
				' exists and is already linked adds nothing.
				If CustRelForProspect.IsDirty Then
					Request.Add(CustRelForProspect.GetCommands)
				End If
			End If
			If Not CustRelForSolicitor Is Nothing Then
				If Not CustRelForProspect Is Nothing Then
					If CustRelForSolicitor.ReciprocalId <> CustRelForProspect.CustomerRelationshipId Then
						CustRelForSolicitor.ReciprocalId = CustRelForProspect.CustomerRelationshipId
					End If
				End If
				If CustRelForSolicitor.IsDirty Then
					Request.Add(CustRelForSolicitor.GetCommands)
				End If
			End If
		End Sub

		''' <summary>
		''' Gets a reference to the relationship that is active on the current date. If none is found, and active relationship is created.
		''' </summary>
		''' <param name="RelationshipCode">The relationship</param>
		Private Function GetRelationship(ByVal MasterCustomerId As String, _
										ByVal SubCustomerId As Integer, _
										ByVal RelatedMasterCustomerId As String, _
										ByVal RelatedSubCustomerId As String, _
										ByVal RelationshipCode As String, _
										ByVal ReciprocalCode As String) As ICustomerRelationship
			Dim collCustomerRelationship As ICustomerRelationships
			Dim objCustRel As ICustomerRelationship = Nothing
			Dim blnActiveRelationExists As Boolean
			' An inactive relationship type or code pair yields Nothing, and then no relationship
			' is found or created for that direction.
			If Not IsActiveRelationship(RelationshipCode, ReciprocalCode) Then
				Return Nothing
			End If
			' The collection filter selects Fundraising relationships for this exact customer pair
			' and code pair that are open-ended or end today or later by server date.
			collCustomerRelationship = CType(Me.GetCollection(NamespaceEnum.CustomerInfo, "CustomerRelationships"), ICustomerRelationships)
			With collCustomerRelationship
				.Filter.Add("MasterCustomerId", MasterCustomerId)
				.Filter.Add("SubCustomerId", CStr(SubCustomerId))
				.Filter.Add("RelationshipType", "Fundraising")
				.Filter.Add("RelationshipCode", RelationshipCode)
				.Filter.Add("ReciprocalCode", ReciprocalCode)
				.Filter.Add("RelatedMasterCustomerId", RelatedMasterCustomerId)
				.Filter.Add("RelatedSubCustomerId", RelatedSubCustomerId)
				.Filter.Add(New FilterItem("End_Date is null or End_Date >= " & QuoteString(CStr([Global].App.ServerDateTime.Date))))
				.Fill()
			End With
			' The loop stops at the first open-ended relationship; if every match has an end date,
			' the last one in the collection is returned. E.g. one ending next month and one
			' open-ended gives the open-ended one.
			If collCustomerRelationship.Count > 0 Then
				For Each objRel In collCustomerRelationship
					objCustRel = CType(objRel, ICustomerRelationship)
					blnActiveRelationExists = (objCustRel.EndDate = DateTime.MinValue)
					If blnActiveRelationExists Then
						Exit For
					End If
				Next
			Else
				' With no match a new relationship is added to the collection, carrying this team
				' row's begin and end dates; it is returned unsaved and saved through the caller's
				' GetCommands.
				objCustRel = collCustomerRelationship.AddNew
				With objCustRel
					.MasterCustomerId = MasterCustomerId
					.SubCustomerId = SubCustomerId
					.RelatedMasterCustomerId = RelatedMasterCustomerId
					.RelatedSubCustomerId = CInt(RelatedSubCustomerId)
					.RelationshipType = .RelationshipType.List("Fundraising").ToCodeObject
					.RelationshipCode = .RelationshipCode.List(RelationshipCode).ToCodeObject
					.ReciprocalCode = .ReciprocalCode.List(ReciprocalCode).ToCodeObject
					.BeginDate = BeginDate
					.EndDate = EndDate
				End With
			End If
			Return objCustRel
		End Function
		''' <summary>
		'''     Sets the Team Role Code to read-only when the Team is empty.    
		''' </summary>
		Private Sub SetTeamRoleCodeReadOnly()
			' TeamClassCode is read-only whenever Team is Nothing or empty, and editable as soon
			' as a team id is set.
			MyBase.[ReadOnly]("TeamClassCode") = String.IsNullOrEmpty(Team)
		End Sub

		''' <summary>
		''' Builds a request, not run here, that moves this prospect's moves plans from the current
		''' solicitor to the reassigned one within the business context's organization and unit.
		''' </summary>
		Private Function GetCommandforReassigningSolicitorForMovesPlan() As IRequest
			Dim request As SimpleRequest = Nothing
			Dim CmdText As New StringBuilder

			With CmdText
				.AppendLine("UPDATE FND_PROSPECT_MOVES_PLAN SET SOLICITOR_MAST_CUST_ID=")
				.AppendLine(QuoteString(ReassignedSolicitorMasterCustomer))
				.AppendLine(" , SOLICITOR_SUB_CUST_ID= ")
				.AppendLine(ReassignedSolicitorSubCustomer.ToString())
				.AppendLine(" WHERE ORG_ID = ")
				.AppendLine(QuoteString(Me.BusinessContext.OrgId))
				.AppendLine(" AND ORG_UNIT_ID = ")
				.AppendLine(QuoteString(Me.BusinessContext.OrgUnitId))
				.AppendLine(" AND MASTER_CUSTOMER_ID= ")
				.AppendLine(QuoteString(MasterCustomerId))
				.AppendLine(" AND SUB_CUSTOMER_ID= ")
				.AppendLine(SubCustomerId.ToString())
				.AppendLine(" AND SOLICITOR_MAST_CUST_ID= ")
				.AppendLine(QuoteString(SolicitorMasterCustomer))
				.AppendLine(" AND SOLICITOR_SUB_CUST_ID= ")
				.AppendLine(SolicitorSubCustomer.ToString())
				' Any status code ending in SUCCESSFUL is skipped, whatever text comes before it;
				' every other plan for the pair is moved.
				.AppendLine(" AND MOVES_PLAN_STATUS_CODE NOT LIKE '%SUCCESSFUL' ")
			End With
			request = New SimpleRequest("UpdateFNDProspectMovesPlan", CmdText.ToString)
			Return request
		End Function

		''' <summary>This private method gets the relationship to be ended when the team is ended only when
		''' the team is ended with the solicitor-prospect relationship as a simple relationship(not combination of moves),
		''' and there is no other combination of relationship between the prospect and solicitor using other teams. Also since there
		''' is only one team its the last one so relationship is ended. </summary>
		Private Sub GetCurrentSolicitorRelationshipToEnd(ByRef PrimaryRelationship As Long, ByRef ReciprocalRelationship As Long)
			' Finds the open Prospect/Solicitor relationship for this team row's prospect and
			' solicitor, but only when no other team row links the same pair. Results come back
			' through the ByRef arguments and are set only when exactly one row with two columns
			' is returned; otherwise the caller's values stay as they were.
			Dim strSQL As New StringBuilder
			With strSQL
				.AppendLine(" select top 1 a.cus_relationship_id, a.reciprocal_id ")
				.AppendLine(" from cus_relationship a with (nolock), fnd_customer_solicitor_team b with (nolock) ")
				.AppendLine(" where a.master_customer_id = b.master_customer_id and a.sub_customer_id = b.sub_customer_id ")
				.AppendLine(" and a.related_master_customer_id = b.solicitor_mast_cust ")
				.AppendLine(" and a.related_sub_customer_id = b.solicitor_sub_cust and a.relationship_type = 'Fundraising' ")
				.AppendLine(" and a.relationship_code = 'Prospect' and a.reciprocal_code = 'Solicitor'  and a.end_date is null ")
				.AppendLine(" and not exists (select 1 from fnd_customer_solicitor_team c with (nolock) where c.fnd_customer_solicitor_team_id <> ")
				.AppendLine(" b.fnd_customer_solicitor_team_id and c.master_customer_id = b.master_customer_id  ")
				.AppendLine(" and c.sub_customer_id = b.sub_customer_id and c.solicitor_mast_cust = b.solicitor_mast_cust ")
				.AppendLine(" and c.solicitor_sub_cust = b.solicitor_sub_cust) ")
				.AppendLine(" and b.fnd_customer_solicitor_team_id= ")
				.AppendLine(FundRaisingCustomerSolicitorTeamId.ToString())
			End With
			Dim request As IRequest = New SimpleRequest("T1", strSQL.ToString)
			Dim oResult As IResultSet = [Global].App.GetData(request)
			Dim oResultDS As DataSet = oResult.Unpack
			If Not oResultDS Is Nothing AndAlso oResultDS.Tables.Count = 1 AndAlso oResultDS.Tables(0).Rows.Count = 1 AndAlso oResultDS.Tables(0).Columns.Count = 2 Then
				PrimaryRelationship = CType(oResultDS.Tables(0).Rows(0).Item(0), Long)
				ReciprocalRelationship = CType(oResultDS.Tables(0).Rows(0).Item(1), Long)
			End If
		End Sub

		''' <summary>
		''' Queues a delete of this prospect's team rows that belong to a different solicitor
		''' (either part of the number differs) and begin after today's server date.
		''' </summary>
		Private Sub AddCommandtoDeleteFutureProspectSolicitorAssignment(ByVal Request As IRequestSet)
			Dim CmdText As New StringBuilder
			With CmdText
				.Append("DELETE FND_CUSTOMER_SOLICITOR_TEAM ")
				.AppendLine(" WHERE 	FND_CUSTOMER_SOLICITOR_TEAM.ORG_ID = " & QuoteString(OrganizationId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ORG_UNIT_ID = " & QuoteString(OrganizationUnitId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.MASTER_CUSTOMER_ID = " & QuoteString(MasterCustomerId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.SUB_CUSTOMER_ID = " & SubCustomerId)
				.AppendLine(" AND (FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_MAST_CUST <>  " & QuoteString(SolicitorMasterCustomer))
				.AppendLine(" OR  FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_SUB_CUST <> " & SolicitorSubCustomer & ")")
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.BEGIN_DATE > " & QuoteString(InvariantDateFormat([Global].App.ServerDateTime.Date)))
			End With
			Request.Add(New SimpleRequest("Delete FND_CUSTOMER_SOLICITOR_TEAM ", CmdText.ToString))
		End Sub

		''' <summary>
		''' Queues an update that ends this prospect's currently active team rows for other
		''' solicitors. END_DATE becomes GETDATE() - 1 (this time yesterday) unless BEGIN_DATE is
		''' later, in which case it becomes BEGIN_DATE; e.g. a row begun today at 09:00 and ended at
		''' 15:00 gets its own begin time, not yesterday. The rows are also set inactive and stamped
		''' with the current user and time.
		''' </summary>
		Private Sub AddCommandtoEndExistingProspectSolicitorAssignment(ByVal Request As IRequestSet)
			Dim CmdText As New StringBuilder
			With CmdText
				.Append("UPDATE FND_CUSTOMER_SOLICITOR_TEAM SET END_DATE = CASE WHEN BEGIN_DATE > GETDATE() - 1 THEN BEGIN_DATE ELSE GETDATE() - 1 END, ACTIVE_FLAG = 'N', MODDATE= GETDATE() , MODOPER=")
				.Append(QuoteString([Global].Personas.Item(OrganizationId, OrganizationUnitId).UserId.ToUpper))
				.AppendLine(" WHERE 	FND_CUSTOMER_SOLICITOR_TEAM.ORG_ID = " & QuoteString(OrganizationId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ORG_UNIT_ID = " & QuoteString(OrganizationUnitId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.MASTER_CUSTOMER_ID = " & QuoteString(MasterCustomerId))
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.SUB_CUSTOMER_ID = " & SubCustomerId)
				.AppendLine(" AND (FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_MAST_CUST <>  " & QuoteString(SolicitorMasterCustomer))
				.AppendLine(" OR  FND_CUSTOMER_SOLICITOR_TEAM.SOLICITOR_SUB_CUST <> " & SolicitorSubCustomer & ")")
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.BEGIN_DATE <= GETDATE() ")
				.AppendLine(" AND	(FND_CUSTOMER_SOLICITOR_TEAM.END_DATE IS NULL OR FND_CUSTOMER_SOLICITOR_TEAM.END_DATE >= GETDATE()) ")
				.AppendLine(" AND	FND_CUSTOMER_SOLICITOR_TEAM.ACTIVE_FLAG = 'Y'")
			End With
			Request.Add(New SimpleRequest("Update FND_CUSTOMER_SOLICITOR_TEAM ", CmdText.ToString))
		End Sub

		''' <summary>
		''' Selects the current Prospect/Solicitor relationships of this prospect that join to a
		''' team row of a different solicitor, then queues an end update for each relationship id
		''' and its reciprocal id. A relationship yields one result row per matching team row.
		''' </summary>
		Private Sub AddCommandToEndExistingProspectSolicitorRelationship(ByVal Request As IRequestSet)
			Dim CusRelShipDataDS As DataSet = Nothing
			Dim select_request As ISelectRequest = New SelectRequest("CUS_RELATIONSHIP")
			With CType(select_request, ISelectRequest)
				.Tables.Add("CUS_RELATIONSHIP")
				With .Tables("CUS_RELATIONSHIP").ResultColumns
					.Add("CUS_RELATIONSHIP_ID")
					.Add("RECIPROCAL_ID")
				End With
				.Tables.Add("FND_CUSTOMER_SOLICITOR_TEAM")
				.TableJoins.Add(New TableJoin("CUS_RELATIONSHIP_FND_CUSTOMER_SOLICITOR_TEAM", "CUS_RELATIONSHIP", "FND_CUSTOMER_SOLICITOR_TEAM", JoinType.InnerJoin))
				With .TableJoins("CUS_RELATIONSHIP_FND_CUSTOMER_SOLICITOR_TEAM")
					.ColumnJoins.Add(New ColumnJoin("MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID"))
					.ColumnJoins.Add(New ColumnJoin("SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID"))
					.ColumnJoins.Add(New ColumnJoin("RELATED_MASTER_CUSTOMER_ID", "SOLICITOR_MAST_CUST"))
					.ColumnJoins.Add(New ColumnJoin("RELATED_SUB_CUSTOMER_ID", "SOLICITOR_SUB_CUST"))
				End With
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "RELATIONSHIP_TYPE", "RELATIONSHIP_TYPE", "Fundraising"))
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "RELATIONSHIP_CODE", "RELATIONSHIP_CODE", "Prospect"))
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "RECIPROCAL_CODE", "RECIPROCAL_CODE", "Solicitor"))
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId))
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId))
				.Parameters.Add(New ParameterItem("FND_CUSTOMER_SOLICITOR_TEAM", "SOLICITOR_MAST_CUST", "SOLICITOR_MAST_CUST", SolicitorMasterCustomer, ParameterDirection.Input, QueryOperatorType.NotEqualTo))
				.Parameters.Add(New ParameterItem("FND_CUSTOMER_SOLICITOR_TEAM", "SOLICITOR_SUB_CUST", "SOLICITOR_SUB_CUST", SolicitorSubCustomer, ParameterDirection.Input, QueryOperatorType.NotEqualTo))
				' The open and close flags together with Or make the solicitor test
				' (SOLICITOR_MAST_CUST <> x OR SOLICITOR_SUB_CUST <> y), so either part differing
				' is enough.
				CType(.Parameters("SOLICITOR_MAST_CUST"), ParameterItem).ParentheseOpen = True
				CType(.Parameters("SOLICITOR_SUB_CUST"), ParameterItem).ConjunctionType = ConjunctionType.Or
				CType(.Parameters("SOLICITOR_SUB_CUST"), ParameterItem).ParentheseClose = True
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "BEGIN_DATE", "BEGIN_DATE", InvariantDateFormat([Global].App.ServerDateTime.Date), ParameterDirection.Input, QueryOperatorType.LessThanOrEqualTo))
				' END_DATE is tested twice, so the two parameters need distinct names; they are
				' grouped as (END_DATE IS NULL OR END_DATE >= today).
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE1", "NULL", ParameterDirection.Input, QueryOperatorType.Is))
				.Parameters.Add(New ParameterItem("CUS_RELATIONSHIP", "END_DATE", "END_DATE2", InvariantDateFormat([Global].App.ServerDateTime.Date), ParameterDirection.Input, QueryOperatorType.GreaterThanOrEqualTo))
				CType(.Parameters("END_DATE1"), ParameterItem).ParentheseOpen = True
				CType(.Parameters("END_DATE2"), ParameterItem).ConjunctionType = ConjunctionType.Or
				CType(.Parameters("END_DATE2"), ParameterItem).ParentheseClose = True
			End With
			' A failed query or an empty result leaves CusRelShipDataDS as Nothing, and then no
			' end commands are added.
			Dim oQueryResult As IQueryResult = [Global].App.Execute(select_request)
			If oQueryResult.Success AndAlso Not oQueryResult.DataSet Is Nothing AndAlso oQueryResult.DataSet.Tables.Count > 0 AndAlso oQueryResult.DataSet.Tables(0).Rows.Count > 0 Then
				CusRelShipDataDS = oQueryResult.DataSet
			End If
			If Not CusRelShipDataDS Is Nothing Then
				For Each objRow As DataRow In CusRelShipDataDS.Tables(0).Rows
					AddCommandToEndExistingProspectSolicitorRelationship(Request, CLng(objRow("CUS_RELATIONSHIP_ID")))
					AddCommandToEndExistingProspectSolicitorRelationship(Request, CLng(objRow("RECIPROCAL_ID")))
				Next
			End If
		End Sub

		''' <summary>
		''' Same end-date rule as the team rows: yesterday at this time, or BEGIN_DATE when that is
		''' later. Ids of 0 or below add nothing.
		''' </summary>
		Private Sub AddCommandToEndExistingProspectSolicitorRelationship(ByVal Request As IRequestSet, ByVal RelationshipId As Long)
			Dim cmd As New StringBuilder

			If RelationshipId > 0 Then
				With cmd
					.Append("update CUS_RELATIONSHIP set END_DATE = CASE WHEN BEGIN_DATE > GETDATE() - 1 THEN BEGIN_DATE ELSE GETDATE() - 1 END")
					.Append(" , MODOPER=")
					.Append(QuoteString([Global].Personas.Item(OrganizationId, OrganizationUnitId).UserId.ToUpper))
					.Append(" ,MODDATE=")
					.Append(" GETDATE()")
					.Append(" WHERE CUS_RELATIONSHIP_ID=")
					.Append(RelationshipId.ToString)
				End With
				Request.Add(New SimpleRequest("Update" & RelationshipId.ToString, cmd.ToString))
			End If
		End Sub

		''' <summary>
		''' Unlike the overload that ends relationships for other solicitors, this ends the
		''' relationship on this row's EndDate, written as a short date string; ids of 0 or below
		''' are skipped.
		''' </summary>
		Private Sub AddCommandforEndRelationship(ByVal Request As IRequestSet, ByVal RelationshipId As Long)
			Dim cmd As New StringBuilder

			If RelationshipId > 0 Then
				With cmd
					.Append("update CUS_RELATIONSHIP set END_DATE=")
					.Append(QuoteString(EndDate.ToShortDateString))
					.Append(" , MODOPER=")
					.Append(QuoteString([Global].Personas.Item(OrganizationId, OrganizationUnitId).UserId.ToUpper))
					.Append(" ,MODDATE=")
					.Append(" getdate()")
					.Append(" WHERE CUS_RELATIONSHIP_ID=")
					.Append(RelationshipId.ToString)
				End With
				Request.Add(New SimpleRequest("Update" & RelationshipId.ToString, cmd.ToString))
			End If
		End Sub

		''' <summary>This private function validates that the relationship is active
		'''  in cases where the relationship is between prospects and solicitors
		''' using the tables CUS_RELATIONSHIP_TYPE and CUS_RELATIONSHIP_CODE</summary>
		Private Function IsActiveRelationship(ByVal RelationshipCode As String, ByVal ReciprocalCode As String) As Boolean
			Dim sbSQL As New StringBuilder
			With sbSQL
				.AppendLine(" select 1 from cus_relationship_type a with (nolock), cus_relationship_code b with (nolock) ")
				.AppendLine(" where a.relationship_type = b.relationship_type and a.active_flag = 'Y' and b.active_flag = 'Y' ")
				.AppendLine(" and a.relationship_type = 'fundraising' and b.relationship_code = ")
				.AppendLine(QuoteString(RelationshipCode))
				.AppendLine(" and b.reciprocal_code = ")
				.AppendLine(QuoteString(ReciprocalCode))
			End With
			Dim request As IRequest = New SimpleRequest("T1", sbSQL.ToString)
			Dim oResult As IResultSet = [Global].App.GetData(request)
			Dim oResultDS As DataSet = oResult.Unpack
			Return (Not oResultDS Is Nothing AndAlso oResultDS.Tables.Count = 1 AndAlso oResultDS.Tables(0).Rows.Count = 1)
		End Function

		''' <summary>If the Solicitor is already active on the prospect,there is no point
		''' in proceeding further for the same solicitor. So this function checks whether the combination
		''' of a team,solicitor,begin date and end date exists already </summary>
		Private Function IsDuplicateRecord() As Boolean
			' Without a team, a solicitor master id and a begin date nothing counts as a
			' duplicate. The containing collection is checked first and the database only when
			' memory has no match.
			If Not (String.IsNullOrEmpty(Team) OrElse String.IsNullOrEmpty(SolicitorMasterCustomer) OrElse BeginDate = Date.MinValue) Then
				If IsDuplicate() Then
					Return True
				End If
				If IsRecordExist() Then
					Return True
				End If
			End If
			Return False
		End Function

		Private Function IsDuplicate() As Boolean
			Dim blnIsDuplicate As Boolean

			' Matches active rows in the container with the same solicitor and team and a
			' different id whose range covers this begin date. With an end date set, the range
			' must also cover this end date, so it contains this whole range; e.g. another row
			' spanning the 1st to the 31st duplicates the 5th to the 10th, but not the 25th to the
			' 5th of the next month. The prospect is not compared.
			If EndDate > DateTime.MinValue Then
				Dim lstDuplicateTeam As List(Of CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam) = (From oFundRaisingCustomerSolicitorTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam In Me.Container
																									 Where oFundRaisingCustomerSolicitorTeam.ActiveFlag _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.SolicitorMasterCustomer = SolicitorMasterCustomer _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.SolicitorSubCustomer = SolicitorSubCustomer _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.Team = Team _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.FundRaisingCustomerSolicitorTeamId <> FundRaisingCustomerSolicitorTeamId _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.BeginDate <= BeginDate _
																										 AndAlso (oFundRaisingCustomerSolicitorTeam.EndDate = DateTime.MinValue OrElse oFundRaisingCustomerSolicitorTeam.EndDate >= BeginDate) _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.BeginDate <= EndDate _
																										 AndAlso (oFundRaisingCustomerSolicitorTeam.EndDate = DateTime.MinValue OrElse oFundRaisingCustomerSolicitorTeam.EndDate >= EndDate)
																									 Select oFundRaisingCustomerSolicitorTeam
																).ToList()

				If lstDuplicateTeam.Count > 0 Then
					blnIsDuplicate = True
				End If
			Else
				' Open-ended case: only the begin date must fall inside the other row's range, and
				' an open-ended other row covers every later begin date.
				Dim lstDuplicateTeam As List(Of CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam) = (From oFundRaisingCustomerSolicitorTeam As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerSolicitorTeam In Me.Container
																									 Where oFundRaisingCustomerSolicitorTeam.ActiveFlag _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.SolicitorMasterCustomer = SolicitorMasterCustomer _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.SolicitorSubCustomer = SolicitorSubCustomer _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.Team = Team _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.FundRaisingCustomerSolicitorTeamId <> FundRaisingCustomerSolicitorTeamId _
																										 AndAlso oFundRaisingCustomerSolicitorTeam.BeginDate <= BeginDate _
																										 AndAlso (oFundRaisingCustomerSolicitorTeam.EndDate = DateTime.MinValue OrElse oFundRaisingCustomerSolicitorTeam.EndDate >= BeginDate)
																									 Select oFundRaisingCustomerSolicitorTeam
																).ToList()

				If lstDuplicateTeam.Count > 0 Then
					blnIsDuplicate = True
				End If
			End If
			Return blnIsDuplicate
		End Function

		''' <summary>If the Solicitor is already active on the prospect,there is no point
		''' in proceeding further for the same solicitor. So this function checks whether the combination
		''' of a team,solicitor, and dates is already present in the database </summary>
		Public Function IsRecordExist() As Boolean
			Dim CmdText As New StringBuilder
			Dim oResultDS As DataSet
			Dim blnIsDuplicate As Boolean
			With CmdText
				.AppendLine("SELECT TOP 1 1 FROM FND_CUSTOMER_SOLICITOR_TEAM (NOLOCK) ")
				.AppendLine(" WHERE SOLICITOR_MAST_CUST =  " & QuoteString(SolicitorMasterCustomer))
				.AppendLine(" AND SOLICITOR_SUB_CUST =  " & SolicitorSubCustomer)
				.AppendLine(" AND ACTIVE_FLAG =  'Y' ")
				.AppendLine(" AND TEAM =  " & QuoteString(Team))
				.AppendLine(" AND FND_CUSTOMER_SOLICITOR_TEAM_ID <> " & FundRaisingCustomerSolicitorTeamId)
				' Dates are sent as short date strings, so only the day is compared, as in the
				' setters.
				.AppendLine(" AND BEGIN_DATE <= " & QuoteString(BeginDate.ToShortDateString))
				.AppendLine(" AND (END_DATE IS NULL OR END_DATE >= " & QuoteString(BeginDate.ToShortDateString) & ")")
				If EndDate > DateTime.MinValue Then
					.AppendLine(" AND BEGIN_DATE <= " & QuoteString(EndDate.ToShortDateString))
					.AppendLine(" AND (END_DATE IS NULL OR END_DATE >= " & QuoteString(EndDate.ToShortDateString) & ")")
				End If
			End With
			Dim request As IRequest = New SimpleRequest("FND_CUSTOMER_SOLICITOR_TEAM", CmdText.ToString)
			Dim Result As IResultSet = [Global].App.GetData(request)
			oResultDS = Result.Unpack
			' TOP 1 returns at most one row, so exactly one row means a match; otherwise the
			' result is False.
			If Not oResultDS Is Nothing AndAlso oResultDS.Tables.Count = 1 AndAlso oResultDS.Tables(0).Rows.Count = 1 Then
				Return True
			End If
			Return blnIsDuplicate
		End Function


	End Class
End Namespace
