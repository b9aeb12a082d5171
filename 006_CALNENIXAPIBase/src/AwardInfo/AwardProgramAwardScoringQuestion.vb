' Adds rules to a generated scoring-question record for an award review process. These rules block
' changes to the answer type and its option flags once reviewers have recorded answers to the
' question. SetReadOnly turns the answer type into read-only and required flags for
' MaxCharacterCount, AnswerValidationCode and AllowMultipleResponsesFlag. RemoveUnnecessaryData
' then clears or defaults the values that the current answer type does not use. A cached database
' lookup in ReviewerAnswerExist supplies the "answers exist" test used by deletion and the guarded
' setters.
Imports System.Runtime.Serialization
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.API.Base.ProductInfo
Imports CALNENIX.Utils

Namespace AwardInfo
	<Serializable()> _
	Public Class AwardProgramAwardScoringQuestion
		Inherits CALNENIX.API.Generated.AwardInfo.AwardProgramAwardScoringQuestion

#Region "Member"
		Private _ReviewerAnswerExist As Boolean?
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
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			Me.SetReadOnly()
		End Sub

		Public Overrides ReadOnly Property CanDelete() As Boolean
			Get
				' Saved questions that reviewers have already answered report the issue, and the
				' getter returns False for them.
				DeleteAwardObjectIssue.Assert(Not Me.IsNewObjectFlag AndAlso Me.ReviewerAnswerExist, Me, "Reviewer Scoring Answer", "Reviewer exist, cannot delete this record.")
				If MyBase.CanDelete = False OrElse (Not Me.IsNewObjectFlag AndAlso Me.ReviewerAnswerExist = True) Then Return False
				Return True
			End Get
		End Property

		Public Overrides Property Description() As String
			Get
				Return MyBase.Description
			End Get
			Set(ByVal value As String)
				MyBase.Description = value.TrimEnd()
			End Set
		End Property

		Public Overrides Property AnswerTypeCode As ICode
			Get
				Return MyBase.AnswerTypeCode
			End Get
			Set(ByVal Value As ICode)
				' A change is accepted on unsaved records or when no reviewer answers exist. It is
				' followed by recomputing the field locks and clearing fields the new type does
				' not use.
				If Me.IsNewObjectFlag OrElse Me.ReviewerAnswerExist = False Then
					MyBase.AnswerTypeCode = Value
					Me.SetReadOnly()
					Me.RemoveUnnecessaryData()
				Else
					' While the rejection notification runs, _RecursiveCall stops a re-entrant set
					' from raising the issue again.
					CannotChangeAwardPropertyValueIssue.Assert(_RecursiveCall = False, Me, "Answer Type")
					_RecursiveCall = True
					Me.NotifyPropertyChanged("AnswerTypeCode")
					_RecursiveCall = False
				End If
			End Set
		End Property

		Public Overrides Property AllowCommentsFlag() As Boolean
			Get
				Return MyBase.AllowCommentsFlag
			End Get
			Set(ByVal value As Boolean)
				' Enabling is always allowed; disabling a saved question that already has answers
				' raises the issue and keeps the current value.
				If value = True OrElse Me.IsNewObjectFlag OrElse Me.ReviewerAnswerExist = False Then
					MyBase.AllowCommentsFlag = value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Allow Comments")
					Me.NotifyPropertyChanged("AllowCommentsFlag")
				End If
			End Set
		End Property
		Public Overrides Property AllowMultipleResponsesFlag() As Boolean
			Get
				Return MyBase.AllowMultipleResponsesFlag
			End Get
			Set(ByVal value As Boolean)
				' Same rule as AllowCommentsFlag: only switching the flag off on an answered saved
				' question is refused.
				If value = True OrElse Me.IsNewObjectFlag OrElse Me.ReviewerAnswerExist = False Then
					MyBase.AllowMultipleResponsesFlag = value
				Else
					CannotChangeAwardPropertyValueIssue.Assert(True, Me, "Allow Multiple Answers")
					Me.NotifyPropertyChanged("AllowMultipleResponsesFlag")
				End If
			End Set
		End Property

		Public Overrides Sub FillCompleted()
			MyBase.FillCompleted()
		End Sub

		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
		End Sub

		Public Overrides Sub Validate()
			MyBase.Validate()
			Me.RemoveUnnecessaryData()
		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()
			' Next sort position within the parent process, then the field locks and cleanup for
			' whatever answer type the defaults left.
			Me.SortOrder = Me.GetMaxSortOrder + 1
			Me.SetReadOnly()
			Me.RemoveUnnecessaryData()
		End Sub
#End Region

#Region "Private Property"
		Private ReadOnly Property IsMultipleAnswerAllowed As Boolean
			Get
				' Wrapping both the list and the code in commas prevents partial matches. For
				' example, "CHECKBOX" becomes ",CHECKBOX," and is found, but "BOX" becomes ",BOX,"
				' and is not.
				Return ",CHECKBOX,DROP_DOWN,TEXT_BOX,".Contains(String.Format(",{0},", Me.AnswerTypeCodeString.ToString.ToUpper))
			End Get
		End Property
		Private ReadOnly Property ReviewerAnswerExist As Boolean
			Get
				If Not _ReviewerAnswerExist.HasValue Then
					' Looks for rows in AWD_REVIEWER_SCORING for this question id, queried once
					' and cached for later reads.
					_ReviewerAnswerExist = AwardCommon.IsRecordExist(Me.OrganizationId, Me.OrganizationUnitId, "AWD_REVIEWER_SCORING", "AWD_PROGRAM_AWARD_SCORING_QUESTION_ID", Me.AwardProgramAwardScoringQuestionId.ToString, True)
				End If

				Return _ReviewerAnswerExist.GetValueOrDefault(False)
			End Get
		End Property
#End Region

#Region "Private Method"
		Private Function GetMaxSortOrder() As Integer
			' Uses the parent process's question list when available; otherwise it reads the saved
			' maximum for this award and process, where ISNULL turns no rows into 0.
			If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IAwardProgramAwardReviewProcess Then
				Dim Process As IAwardProgramAwardReviewProcess = CType(Me.ParentObject, IAwardProgramAwardReviewProcess)
				Return (From Obj As IAwardProgramAwardScoringQuestion In Process.ReviewerQuestions
								Select Obj.SortOrder).Max
			Else
				Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_PROGRAM_AWARD_SCORING_QUESTION WHERE AWARD_ID={0} AND AWD_PROGRAM_AWARD_REVIEW_PROCESS_ID = {1}", Me.AwardId, Me.AwardProgramAwardReviewProcessId))
			End If
		End Function

		Private Sub SetReadOnly()
			Dim AnswerTypeCodeValue As String = Me.AnswerTypeCodeString.ToString.ToUpper

			' MaxCharacterCount is editable only for TEXT_BOX, and AnswerValidationCode only for
			' TEXT_BOX or DATE.
			Me.[ReadOnly]("MaxCharacterCount") = String.Equals(AnswerTypeCodeValue, "TEXT_BOX", StringComparison.InvariantCultureIgnoreCase) = False
			Me.[ReadOnly]("AllowMultipleResponsesFlag") = Me.IsMultipleAnswerAllowed = False
			Me.[ReadOnly]("AnswerValidationCode") = String.Equals(AnswerTypeCodeValue, "TEXT_BOX", StringComparison.InvariantCultureIgnoreCase) = False AndAlso String.Equals(AnswerTypeCodeValue, "DATE", StringComparison.InvariantCultureIgnoreCase) = False
			' Each field is required exactly when it is editable, so TEXT_BOX requires both fields
			' and DATE requires only the validation code.
			Me.Required("AnswerValidationCode") = Me.[ReadOnly]("AnswerValidationCode") = False
			Me.Required("MaxCharacterCount") = Me.[ReadOnly]("MaxCharacterCount") = False
		End Sub

		Private Sub RemoveUnnecessaryData()
			Dim isReadOnly As Boolean
			Dim AnswerTypeCodeValue As String = String.Empty
			If AnswerTypeCodeString IsNot Nothing Then
				AnswerTypeCodeValue = AnswerTypeCodeString.ToString.ToUpper
				' Types other than TEXT_BOX lose any character limit. A TEXT_BOX with no limit
				' gets 255.
				If String.Equals(AnswerTypeCodeValue, "TEXT_BOX", StringComparison.InvariantCultureIgnoreCase) = False Then
					isReadOnly = Me.[ReadOnly]("MaxCharacterCount")
					Me.[ReadOnly]("MaxCharacterCount") = False
					Me.MaxCharacterCount = Nothing
					Me.[ReadOnly]("MaxCharacterCount") = isReadOnly
				ElseIf Me.MaxCharacterCount = Nothing Then
					Me.MaxCharacterCount = 255
				End If

				' Clears the multiple-responses flag when the type no longer allows it, unlocking
				' the field for the assignment and restoring its lock afterwards.
				If Me.IsMultipleAnswerAllowed = False AndAlso Me.AllowMultipleResponsesFlag Then
					isReadOnly = Me.[ReadOnly]("AllowMultipleResponsesFlag")
					Me.[ReadOnly]("AllowMultipleResponsesFlag") = False
					Me.AllowMultipleResponsesFlag = False
					Me.[ReadOnly]("AllowMultipleResponsesFlag") = isReadOnly
				End If
			End If
		End Sub
#End Region

	End Class
End Namespace
