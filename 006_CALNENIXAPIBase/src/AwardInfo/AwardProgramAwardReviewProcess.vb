' Adds business rules to a generated award review-process record, guarding which fields may change
' once reviewers, scoring questions or nominee reviewers depend on it. Each guarded setter either
' passes the value to the base class or raises an issue and calls NotifyPropertyChanged with the
' value unchanged. The _RecursiveCall flag stops the guarded setters from raising the issue again
' while that notification runs. SetReadOnly and RemoveUnnecessaryData both key off the reviewer
' type. SetReadOnly runs after fill, BuildRow and a type change. RemoveUnnecessaryData runs on a
' type change and in Validate, clearing the fields that a COMMITTEE reviewer type does not use.
Imports System.Runtime.Serialization
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.Utils

Namespace AwardInfo
	<Serializable()> _
	Public Class AwardProgramAwardReviewProcess
		Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramAwardReviewProcess

#Region "Member"
		''' <summary>
		''' Caches the nominee reviewer lookup after the first read, so later changes to AwardId or
		''' the review stage do not refresh it.
		''' </summary>
		Private _NomineeReviewerExist As Boolean?
		''' <summary>
		''' Set only while NotifyPropertyChanged runs for a rejected value; a re-entrant set during
		''' that call finds it True and skips the issue.
		''' </summary>
		Private _RecursiveCall As Boolean = False
#End Region

#Region "Constructors"
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub
#End Region

#Region "Properties"
		Public Overrides ReadOnly Property CanDelete() As Boolean
			Get
				' The asserted condition mirrors the reviewer check that makes the getter return
				' False, so saved records with reviewers report why they cannot be deleted.
				DeleteAwardObjectIssue.Assert(Not Me.IsNewObjectFlag AndAlso Reviewers.Count > 0, Me, "Award Review Process", "Reviewer exists, cannot delete this record.")
				If MyBase.CanDelete = False OrElse (Not Me.IsNewObjectFlag AndAlso Reviewers.Count <> 0) Then Return False
				Return True
			End Get
		End Property


		Public Overrides Property ReviewerTypeCode() As ICode
			Get
				Return MyBase.ReviewerTypeCode
			End Get
			Set(ByVal Value As ICode)
				' The type can change only while no reviewers and no scoring questions hang off
				' this process.
				If Reviewers.Count = 0 AndAlso ReviewerQuestions.Count = 0 Then
					MyBase.ReviewerTypeCode = Value
					' The order matters: read-only and required flags must follow the new type
					' before RemoveUnnecessaryData clears the fields a COMMITTEE type does not
					' use.
					Me.SetReadOnly()
					Me.RemoveUnnecessaryData()

					'Set Reviewer approved for for individual
					If String.IsNullOrEmpty(Me.ReviewerApprovedForCodeString) AndAlso String.Equals(Me.ReviewerTypeCode.Code, "INDIVIDUAL", StringComparison.InvariantCultureIgnoreCase) Then
						' Only when no approved-for code is set yet, so an existing choice is kept
						' for INDIVIDUAL.
						Me.ReviewerApprovedForCode.Code = "AWARDS"
						'Set the nomination scoring flag for a new individual reviewer
						If Me.IsNewObjectFlag Then Me.UseScoringQuestionsFlag = True
					End If
				Else
					If Reviewers.Count > 0 Then
						' Picks the message by cause: reviewers are checked first, otherwise
						' scoring questions blocked the change.
						CannotChangeAwardPropertyValueIssue.Assert(_RecursiveCall = False, Me, "Reviewer Type", "Reviewer exists, cannot change Reviewer Type.")
					Else
						CannotChangeAwardPropertyValueIssue.Assert(_RecursiveCall = False, Me, "Reviewer Type", "Reviewer scoring question exists, cannot change Reviewer Type.")
					End If
					_RecursiveCall = True
					Me.NotifyPropertyChanged("ReviewerTypeCode")
					_RecursiveCall = False
				End If
			End Set
		End Property

		Public Overrides Property UseScoringQuestionsFlag() As Boolean
			Get
				Return MyBase.UseScoringQuestionsFlag
			End Get
			Set(ByVal value As Boolean)
				' Turning scoring on is always allowed; turning it off needs the question list to
				' be empty. For example, with 2 questions, setting False raises the issue and
				' keeps True.
				If value = True OrElse ReviewerQuestions.Count = 0 Then
					MyBase.UseScoringQuestionsFlag = value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Use Scoring Questions", "Questions exist for this review stage. The questions must be deleted before this can be set to N.")
					Me.NotifyPropertyChanged("UseScoringQuestionsFlag")
				End If
			End Set
		End Property
		Public Overrides Property ReviewerApprovedForCode() As ICode
			Get
				Return MyBase.ReviewerApprovedForCode
			End Get
			Set(ByVal Value As ICode)
				' Unsaved records, or saved ones with no nominee reviewer at this award and stage,
				' accept the value; otherwise the issue is raised. ReviewStageCode, SortOrder and
				' BeginDate follow the same rule.
				If Me.IsNewObjectFlag OrElse Me.NomineeReviewerExist = False Then
					MyBase.ReviewerApprovedForCode = Value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(_RecursiveCall = False, Me, "Reviewer Approved For", "Nominee reviewer exists, cannot change Reviewer Approved For.")
					_RecursiveCall = True
					Me.NotifyPropertyChanged("ReviewerApprovedForCode")
					_RecursiveCall = False
				End If
			End Set
		End Property

		Public Overrides Property ReviewStageCode() As ICode
			Get
				Return MyBase.ReviewStageCode
			End Get
			Set(ByVal Value As ICode)
				If Me.IsNewObjectFlag OrElse Me.NomineeReviewerExist = False Then
					MyBase.ReviewStageCode = Value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(_RecursiveCall = False, Me, "Review Stage", "Nominee reviewer exists, cannot change Reviewer Stage.")
					_RecursiveCall = True
					Me.NotifyPropertyChanged("ReviewStageCode")
					_RecursiveCall = False
				End If
			End Set
		End Property
		Public Overrides Property SortOrder() As Integer
			Get
				Return MyBase.SortOrder
			End Get
			Set(ByVal value As Integer)
				If Me.IsNewObjectFlag OrElse Me.NomineeReviewerExist = False Then
					MyBase.SortOrder = value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Sort Order", "Nominee reviewer exists, cannot change Sort Order.")
					Me.NotifyPropertyChanged("SortOrder")
				End If
			End Set
		End Property
		Public Overrides Property BeginDate() As Date
			Get
				Return MyBase.BeginDate
			End Get
			Set(ByVal value As Date)
				If Me.IsNewObjectFlag OrElse Me.NomineeReviewerExist = False Then
					MyBase.BeginDate = value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Begin Date", "Nominee reviewer exists, cannot change Begin Date.")
					Me.NotifyPropertyChanged("BeginDate")
				End If
			End Set
		End Property
		Public Overrides Property AwardId() As Long
			Get
				Return MyBase.AwardId
			End Get
			Set(ByVal value As Long)
				MyBase.AwardId = value

				' A Date compared with Nothing tests for its default value, so nomination dates
				' are copied only when no begin date has been set. The assignment goes through the
				' guarded BeginDate setter.
				If (Me.AwardInfo IsNot Nothing) AndAlso (Me.BeginDate = Nothing) Then
					Me.BeginDate = Me.AwardInfo.NominationBeginDate
					Me.EndDate = Me.AwardInfo.NominationEndDate
				End If
			End Set
		End Property

		Public Overrides ReadOnly Property FirstReviewer() As IAwardProgramReviewer
			Get
				If Me.Reviewers.Count > 0 Then Return Me.Reviewers.Item(0)
				Return Nothing
			End Get
		End Property
#End Region

#Region "Methods"
		Public Overrides Sub Validate()
			MyBase.Validate()

			Me.RemoveUnnecessaryData()
			InvalidAwardPropertyValueIssue.Assert(Me.ReviewStageExist, Me, "ReviewStageCode", $"Review Stage '{Me.ReviewStageCodeString}' already exist for this award.")
			' The issue fires only when award info exists and the begin date falls before the
			' nomination begin date or after a set decision date. A missing decision date removes
			' the upper bound.
			InvalidAwardPropertyValueIssue.Assert(Not ((Me.AwardInfo Is Nothing) OrElse (Me.BeginDate >= Me.AwardInfo.NominationBeginDate AndAlso (Me.AwardInfo.DecisionDate = Nothing OrElse Me.BeginDate <= Me.AwardInfo.DecisionDate))), Me, "Begin Date", "Invalid review process begin Date. It should be between Award Nomination Begin Date and Final Decision Date.")
			' An empty end date is not checked; otherwise it must be no earlier than the begin
			' date and no later than a set decision date.
			InvalidAwardPropertyValueIssue.Assert(Not ((Me.AwardInfo Is Nothing) OrElse Me.EndDate = Nothing OrElse (Me.EndDate >= Me.BeginDate AndAlso (Me.AwardInfo.DecisionDate = Nothing OrElse Me.EndDate <= AwardInfo.DecisionDate))), Me, "End Date", "Invalid review process end Date.")
		End Sub

		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			' Reapplies the type-driven read-only and required flags after data is loaded.
			Me.SetReadOnly()
		End Sub

		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			Me.SetReadOnly()
		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()
			' Gives the new process the next sort position. For example, existing orders 1, 2 and
			' 5 give 6; with no rows in the database branch, ISNULL returns 0 and the result is 1.
			Me.SortOrder = Me.GetMaxSortOrder + 1

			If Me.AwardInfo IsNot Nothing Then
				Me.BeginDate = Me.AwardInfo.NominationBeginDate
			End If
		End Sub

		Public Overrides Function IsReviewerExists(MasterCustomerId As String, SubCustomerId As Integer) As Boolean
			' A match needs both the master and the sub customer id.
			Return (From review As IAwardProgramReviewer In Reviewers
							Where review.MasterCustomerId = MasterCustomerId AndAlso review.SubCustomerId = SubCustomerId).FirstOrDefault Is Nothing = False
		End Function

#End Region

#Region "Private Property"
		Private ReadOnly Property NomineeReviewerExist As Boolean
			Get
				' Queries AWD_NOMINEE_REVIEWER only once per instance, on the first read.
				If Not _NomineeReviewerExist.HasValue Then
					Dim SelectColumnsHashTable As New Hashtable
					SelectColumnsHashTable.Add("AWARD_ID", AwardId)
					SelectColumnsHashTable.Add("REVIEW_STAGE_CODE", ReviewStageCodeString)
					_NomineeReviewerExist = AwardCommon.IsRecordExist("AWD_NOMINEE_REVIEWER", SelectColumnsHashTable, Nothing)
				End If

				Return _NomineeReviewerExist.GetValueOrDefault(False)
			End Get
		End Property

		Private ReadOnly Property ReviewStageExist As Boolean
			Get
				Dim ReturnValue As Boolean = False
				Dim ComparisonOperator As Hashtable
				'Check whether the review stage exist in current Container or not
				ReturnValue = (From obj As IAwardProgramAwardReviewProcess In Me.Container
											Where obj.ReviewStageCodeString = ReviewStageCodeString
											Select obj).Count > 1


				If ReturnValue = False Then
					Dim SelectColumnHashTable As New Hashtable
					ComparisonOperator = New Hashtable
					SelectColumnHashTable.Add("AWARD_ID", Me.AwardId)
					SelectColumnHashTable.Add("REVIEW_STAGE_CODE", Me.ReviewStageCodeString)
					' The id column, paired with the NotEqual operator below, excludes this
					' record's own saved row from the database check.
					SelectColumnHashTable.Add("AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID", Me.AwardProgramAwardReviewProcessId)
					ComparisonOperator.Add("AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID", CALNENIX.SqlObjects.QueryOperatorType.NotEqual)
					ReturnValue = AwardCommon.IsRecordExist("AWD_PROGRAM_AWARD_REVIEW_PROCESS", SelectColumnHashTable, ComparisonOperator)
				End If
				Return ReturnValue
			End Get
		End Property
#End Region

#Region "Private Method"
		Private Function GetMaxSortOrder() As Integer
			' Prefers the parent program's in-memory list, which includes unsaved siblings;
			' without such a parent it reads the saved maximum for the award.
			If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IAwardProgram Then
				Dim Program As IAwardProgram = CType(Me.ParentObject, IAwardProgram)
				Return (From Obj As IAwardProgramAwardReviewProcess In Program.ReviewProcessList
								Select Obj.SortOrder).Max
			Else
				Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_AWARD_REVIEW_PROCESS WHERE AWARD_ID = {0}", Me.AwardId))
			End If
		End Function

		Private Sub SetReadOnly()
			' COMMITTEE locks the three fields that RemoveUnnecessaryData clears, and INDIVIDUAL
			' makes the approved-for code mandatory.
			Me.[ReadOnly]("ReviewerApprovedForCode") = String.Equals(Me.ReviewerTypeCodeString, "COMMITTEE", StringComparison.InvariantCultureIgnoreCase)
			Me.[ReadOnly]("UseScoringQuestionsFlag") = String.Equals(Me.ReviewerTypeCodeString, "COMMITTEE", StringComparison.InvariantCultureIgnoreCase)
			Me.[ReadOnly]("DefaultDaysToReview") = String.Equals(Me.ReviewerTypeCodeString, "COMMITTEE", StringComparison.InvariantCultureIgnoreCase)
			Me.Required("ReviewerApprovedForCode") = String.Equals(Me.ReviewerTypeCodeString, "INDIVIDUAL", StringComparison.InvariantCultureIgnoreCase)
		End Sub

		Private Sub RemoveUnnecessaryData()
			If String.Equals(Me.ReviewerTypeCodeString, "COMMITTEE", StringComparison.InvariantCultureIgnoreCase) Then
				' Each field is briefly unlocked so that clearing it succeeds, then its previous
				' read-only state is restored.
				Dim isReadOnly As Boolean = Me.[ReadOnly]("ReviewerApprovedForCode")
				Me.[ReadOnly]("ReviewerApprovedForCode") = False
				Me.ReviewerApprovedForCode.ResetCodeValue()
				Me.[ReadOnly]("ReviewerApprovedForCode") = isReadOnly


				isReadOnly = Me.[ReadOnly]("UseScoringQuestionsFlag")
				Me.[ReadOnly]("UseScoringQuestionsFlag") = False
				' Goes through the guarded setter, so while scoring questions exist this raises
				' the issue instead of clearing the flag.
				Me.UseScoringQuestionsFlag = False
				Me.[ReadOnly]("UseScoringQuestionsFlag") = isReadOnly

				isReadOnly = Me.[ReadOnly]("DefaultDaysToReview")
				Me.[ReadOnly]("DefaultDaysToReview") = False
				Me.DefaultDaysToReview = Nothing
				Me.[ReadOnly]("DefaultDaysToReview") = isReadOnly
			End If

		End Sub

#End Region

	End Class
End Namespace
