' Adds business rules to the generated award nominee reviewer record. These cover blocking
' deletion once scoring has started, default and clamped review due dates, assigned and review
' dates driven by status, score totals, averages and medians, and validation against reviewer and
' duplicate lookups. The setters for status, stage, assigned date and score chain into
' UpdateDates, SetDefaultReviewDueDate and CalculateScores, so changing one field can rewrite
' dates, scores and read-only flags. Scores come from the reviewer scorings through a cached
' sorted list, which CalculateScores clears before it recomputes. The class also renders the
' reviewer's answers as HTML, and a view class takes its average score from the related reviewer
' info.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.Common.Utilities
Imports CALNENIX.SqlObjects
Imports System.Text
Imports System.Net


Namespace AwardInfo
	<Serializable()> _
	Public Class AwardNomineeReviewer
		Inherits CALNENIX.API.Generated.AwardInfo.AwardNomineeReviewer

#Region " Protected Variables "
        Private _LastFirstName As String
        ''' <summary>
        ''' Holds the value returned by ReviewerLastFirstName; cleared with _LastFirstName whenever
        ''' MasterCustomerId or SubCustomerId changes, so the next read fetches the name again.
        ''' </summary>
        Private _LabelName As String
        ''' <summary>
        ''' Holds the value returned by ReviewerLabelName; cleared under the same customer-id
        ''' changes as _LabelName.
        ''' </summary>
        Private _EmployerName As String
        ''' <summary>
        ''' Set after the first lookup that finds a Reviewer, so a reviewer without a primary
        ''' employer is not looked up again and Employer keeps returning Nothing.
        ''' </summary>
        Private _EmployerFetched As Boolean
        Private _FormattedReviewerScoring As String
        ''' <summary>
        ''' Starts empty; ViewDetails fills it at most once, on its first read.
        ''' </summary>
        Private _ViewDetails As String = String.Empty
        ''' <summary>
        ''' Marks that ViewDetails has been computed, so later status or scoring changes do not
        ''' alter its cached result.
        ''' </summary>
        Private _IsPropertyAccessed As Boolean
#End Region

#Region " Constructors "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

#Region " Public Properties "
        ''' <summary>
        ''' Sorted cache of every individual score from the reviewer scorings, built by
        ''' GetReviewScores and reset by CalculateScores.
        ''' </summary>
        Private _reviewScores As List(Of Integer)

		Public Overrides ReadOnly Property CanDelete() As Boolean
			Get
				' Any scoring row at all counts as started, whether or not its answers are filled
				' in.
				Dim hasScoringStarted As Boolean = (ReviewerScorings.Count > 0)

                ' The issue is asserted on exactly the condition that makes the result False for a
                ' saved object, so a refused delete always carries an explanation; a new, unsaved
                ' object can still be deleted even if it already has scorings.
                DeleteAwardObjectIssue.Assert(Not IsNewObjectFlag AndAlso hasScoringStarted, Me, "Award Nominee Reviewer", _
                "This reviewer has started scoring the nominee so cannot be removed. The reviewer can withdraw if the final nominee score has not been submitted.")
				Return (MyBase.CanDelete AndAlso (IsNewObjectFlag OrElse Not hasScoringStarted))
			End Get
		End Property

		Public Overrides Property MasterCustomerId() As String
			Get
				Return MyBase.MasterCustomerId
			End Get
			Set(ByVal value As String)
                ' The cached names are dropped only on a real change, so setting the same id again
                ' keeps them.
                If MyBase.MasterCustomerId <> value Then
                    ' Reset the LabelName and LastFirstName 
                    _LabelName = Nothing
                    _LastFirstName = Nothing
                End If
                MyBase.MasterCustomerId = value
            End Set
		End Property

        Public Overrides Property SubCustomerId As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(value As Integer)
                If MyBase.SubCustomerId <> value Then
                    ' Reset the LabelName and LastFirstName 
                    _LabelName = Nothing
                    _LastFirstName = Nothing
                End If
                MyBase.SubCustomerId = value
            End Set
        End Property

        Public Overrides ReadOnly Property ReviewerLastFirstName As String
            Get
                ' Filled from the Reviewer on first read and reused until a customer-id setter
                ' clears it.
                If _LabelName Is Nothing Then
                    _LabelName = Reviewer.LastFirstName
                End If
                Return _LabelName
            End Get
        End Property

        Public Overrides ReadOnly Property ReviewerLabelName As String
            Get
                If _LastFirstName Is Nothing Then
                    _LastFirstName = Reviewer.LabelName
                End If
                Return _LastFirstName
            End Get
        End Property

        Public Overrides Property ReviewStatusCode() As ICode
			Get
				Return MyBase.ReviewStatusCode
			End Get
			Set(ByVal value As ICode)
				MyBase.ReviewStatusCode = value
				' Dates are updated before scores so that a status change to COMPLETE first sets
				' ReviewDate and then triggers the score recalculation, which only runs for
				' COMPLETE.
				UpdateDates()
				CalculateScores()
			End Set
		End Property

		Public Overrides Property AssignedDate() As DateTime
			Get
				Return MyBase.AssignedDate
			End Get
			Set(ByVal value As DateTime)
				MyBase.AssignedDate = value
				' Passing False recomputes the due date from the new assigned date even when one
				' is already set.
				SetDefaultReviewDueDate(False)
			End Set
		End Property

        Public Overrides Property ReviewStageCode() As ICode
            Get
                Return MyBase.ReviewStageCode
            End Get
            Set(ByVal value As ICode)
                MyBase.ReviewStageCode = value
                UpdateDates()

                'If user changes the Review Stage, reset the Review Due Date 
                SetDefaultReviewDueDate(True)
            End Set
        End Property

        Public Overrides ReadOnly Property RequiredResponsesProvidedFlag() As Boolean
            Get
                ' Starts True, so a reviewer with no required questions, or no questions at all,
                ' reports that all required responses are provided.
                Dim result As Boolean = True

                For Each question As IAwardProgramAwardScoringQuestion In ReviewerQuestions
                    If question.AnswerRequiredFlag Then

                        ' Collects every scoring row for this question; a question may have
                        ' several rows, and any one of them with an answer is enough.
                        Dim scorings() As IBusinessObject = ReviewerScorings.FindAll( _
                            "AwardProgramAwardScoringQuestionId", question.AwardProgramAwardScoringQuestionId)

                        ' One of the required questions is not answered, so no need to check other questions.
                        If scorings.Length = 0 Then
                            result = False
                            Exit For
                        Else
                            ' Answer is required, assume it is not answered unless an answer is found below
                            result = False

                            For Each scoring As IAwardReviewerScoring In scorings
                                ' Depending on the type of answer, make sure at least one property is set.
                                If String.IsNullOrWhiteSpace(scoring.ScoringAnswerText) AndAlso String.IsNullOrEmpty(scoring.ScoringAnswerSubcode) AndAlso scoring.ScoringAnswerDate = Nothing Then
                                    Continue For
                                End If

                                result = True
                                Exit For
                            Next

                            ' One of the required questions is not answered, so no need to check other questions.
                            If result = False Then
                                Exit For
                            End If
                        End If
                    End If
                Next

                Return result
            End Get
        End Property

        Public Overrides ReadOnly Property Employer As String
			Get
				' When Reviewer is Nothing the flag stays False, so the lookup is retried on a
				' later read.
				If Not _EmployerFetched AndAlso Reviewer IsNot Nothing Then
					If Reviewer.PrimaryEmployer IsNot Nothing Then
						_EmployerName = Reviewer.PrimaryEmployer.LabelName
					End If

					_EmployerFetched = True
				End If

				Return _EmployerName
			End Get
		End Property

        Public Overrides Property ReviewDueDate() As DateTime
            Get
                Return MyBase.ReviewDueDate
            End Get
            Set(value As DateTime)
                ' Added to prevent final Due Date from being set to DateTime.MinValue
                If value <> DateTime.MinValue Then
                    ' IsDueDateChangeValid asserts an issue for an out-of-range date and the old
                    ' value is kept. A MinValue assignment is silently ignored. In every case the
                    ' change notification below is still raised.
                    If IsDueDateChangeValid(value) Then
                        ' Review Due Date cannot be before the Nomination Begin Date or after the Decision Date
                        MyBase.ReviewDueDate = value
                    End If
                End If
                NotifyPropertyChanged("ReviewDueDate")
            End Set
        End Property

        Public Overrides ReadOnly Property ViewDetails() As String
            Get
                If Not _IsPropertyAccessed Then
                    ' All four conditions must hold on the first read, namely scoring questions in
                    ' use, status COMPLETE and at least one scoring. Otherwise the cached result
                    ' stays the empty string for the object's lifetime.
                    If AwardReviewProcess IsNot Nothing AndAlso AwardReviewProcess.UseScoringQuestionsFlag AndAlso StringsEqual(ReviewStatusCodeString, "COMPLETE") AndAlso ReviewerScorings.Count > 0 Then
                        _ViewDetails = "View Details"
                    End If
                    _IsPropertyAccessed = True
                End If
                Return _ViewDetails
            End Get
        End Property

        Public Overrides ReadOnly Property FormattedReviewerScoring As String
            Get


                ' Rebuilt on every read from the current questions and scorings;
                ' _FormattedReviewerScoring is not used as a cache.
                Return GetReviewerScoringForNominee()
            End Get
        End Property

        Public Overrides Property Score As Integer
            Get
                Return MyBase.Score
            End Get
            Set(value As Integer)
                MyBase.Score = value

                ' Need this for the case when user overrides the final score manually for rubric score.
                If AwardReviewProcess IsNot Nothing AndAlso Not AwardReviewProcess.UseScoringQuestionsFlag Then
                    AverageScore = Score
                    MedianScore = Score
                End If
            End Set
        End Property

#End Region

#Region " Public Methods "

        Public Overloads Overrides Sub Validate()
            MyBase.Validate()

            ' Scores are recomputed before the issue checks so the saved totals reflect the
            ' current scorings when the status is COMPLETE.
            CalculateScores()

            ' The issue is raised when no matching active program reviewer record is found; see
            ' IsReviewerValid.
            InvalidReviewerIssue.Assert(Not IsReviewerValid, Me)

            DuplicateRecordIssue.Assert(IsDuplicateRecord(), CType(Me, IBusinessObject), "Reviewer")

        End Sub

		Public Overrides Function CalculateTotalScore() As Double
			' The sum of an empty list is 0, so a reviewer without scorings totals 0.
			Return (From x In GetReviewScores() Select x).Sum()
		End Function

		Public Overrides Function CalculateAverageScore() As Double
            Dim reviewScores = GetReviewScores()

            ' The empty check avoids Average on an empty sequence, which throws.
            If reviewScores.Count = 0 Then
                Return 0
            Else
                ' Rounded to two places with the default banker's rounding; for scores 3, 4 and 4
                ' the average 3.666… becomes 3.67.
                Return Math.Round((From x In reviewScores Select x).Average(), 2)
            End If
        End Function

        Public Overrides Function CalculateMedianScore() As Double
            Dim reviewScores = GetReviewScores()

            If reviewScores.Count = 0 Then
                Return 0
            End If

            ' No sort is done here; the list from GetReviewScores is already ascending.
            Dim sortedReviewScores = reviewScores
            Dim half As Integer = sortedReviewScores.Count \ 2

            ' Even count example: [2, 5, 7, 9] gives half = 2 and returns (5 + 7) / 2 = 6; with 5
            ' and 6 as middle values the division yields 5.5. Odd count example: [1, 3, 8] gives
            ' half = 1 and returns 3.
            If sortedReviewScores.Count Mod 2 = 0 Then
                Return (sortedReviewScores(half - 1) + sortedReviewScores(half)) / 2
            Else
                Return sortedReviewScores(half)
            End If
        End Function

#End Region

#Region " Protected Methods "

        Public Overrides Sub FillCompleted()
			MyBase.FillCompleted()

			' Read-only flags depend on loaded values (scoring mode and status), so they are
			' applied only after the fill finishes.
			SetReadOnly()
		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()

			MedianScore = 0.0
			AverageScore = 0.0
			' Setting Score goes through the overridden setter, which in rubric mode also mirrors
			' it into AverageScore and MedianScore.
			Score = 0

			' The order matters. Dates first, because the ASSIGNED default can set AssignedDate.
			' Then scores. Then a forced due-date recompute from whatever AssignedDate ended up
			' as.
			UpdateDates()
			CalculateScores()

			SetDefaultReviewDueDate(False)
		End Sub

#End Region

#Region " Private Methods "

        Private Sub SetDefaultReviewDueDate(ByVal SetOnlyWhenNull As Boolean)
            ' With SetOnlyWhenNull False the due date is always recomputed; with True it is
            ' recomputed only while ReviewDueDate is unset.
            If ReviewDueDate = Nothing OrElse Not SetOnlyWhenNull Then
                ' Review Due Date has not been set, so set it based on AssignedDate and DefaultDaysToReview
                If AssignedDate <> Nothing AndAlso Not String.IsNullOrEmpty(ReviewStageCodeString) AndAlso AwardReviewProcess IsNot Nothing AndAlso AwardReviewProcess.DefaultDaysToReview > 0 Then
                    Dim checkDueDate As DateTime
                    ' Example: with DefaultDaysToReview = 14, the candidate is 14 days after
                    ' AssignedDate. It is then clamped to the range from NominationBeginDate to
                    ' DecisionDate.
                    checkDueDate = AssignedDate.AddDays(AwardReviewProcess.DefaultDaysToReview)

                    ' If checkDueDate is within nomination dates, then set Review Due Date
                    If checkDueDate >= AwardReviewProcess.AwardInfo.NominationBeginDate AndAlso (AwardReviewProcess.AwardInfo.DecisionDate = Nothing OrElse checkDueDate <= AwardReviewProcess.AwardInfo.DecisionDate) Then
                        ' Assignments here go through the overridden ReviewDueDate setter and are
                        ' validated again. Values clamped to a range bound pass that validation.
                        ReviewDueDate = checkDueDate
                        ' If checkDueDate is earlier than nomination begin date, then set it to nomination begin date
                    ElseIf checkDueDate < AwardReviewProcess.AwardInfo.NominationBeginDate Then
                        ReviewDueDate = AwardReviewProcess.AwardInfo.NominationBeginDate
                        ' If checkDueDate is later than decision date, then set it to decision date
                    Else
                        ' An unset DecisionDate means no upper bound and is handled above, so
                        ' this branch is reached only when DecisionDate is set.
                        ReviewDueDate = AwardReviewProcess.AwardInfo.DecisionDate
                    End If
                End If
            End If
        End Sub
        Private Function GetReviewerScoringForNominee() As String
            ' Builds HTML spans, one block per question, grouped under a heading for each question
            ' type.
            Dim retval As New StringBuilder
            Dim defaultValue As String = ""
            Dim scorings() As IBusinessObject
            Dim oQuestion As IAwardProgramAwardScoringQuestion
            Dim oScoring As IAwardReviewerScoring
            Dim oList As List(Of IBusinessObject)
            ' Questions are ordered by SortOrder ascending. A type heading is written each time
            ' the type differs from the previous question, so questions of one type must be
            ' adjacent in sort order to appear under a single heading.
            oList = ReviewerQuestions.GetSortedList("SortOrder", ComponentModel.ListSortDirection.Ascending)

            For i As Integer = 0 To oList.Count - 1
                oQuestion = CType(oList(i), IAwardProgramAwardScoringQuestion)
                If defaultValue <> oQuestion.QuestionTypeCode.Description Then
                    retval.AppendFormat("<span style='float: left; clear: both;  padding-top: 10px; font-weight: bold; font-size: 18px;'>{0}</span>", oQuestion.QuestionTypeCode.Description)
                End If
                defaultValue = oQuestion.QuestionTypeCode.Description

                retval.AppendFormat("<span style='float: left; clear: both;  padding-left: 15px; padding-top: 10px; font-weight: bold;'>{0}</span> ", oQuestion.Description)


                ' A question without any scoring still gets its description line, just with no
                ' answer under it.
                If ReviewerScorings.Count > 0 Then
                    scorings = ReviewerScorings.FindAll("AwardProgramAwardScoringQuestionId", oQuestion.AwardProgramAwardScoringQuestionId)
                    If scorings.Length > 0 Then
                        For Each oScoring In scorings
                            retval.AppendFormat("<span style='float: left; clear: both; padding-left: 25px;'>{0}</span>", GetScoreForNominee(oScoring, oQuestion))
                            If Not String.IsNullOrEmpty(oScoring.ScoringComments) Then
                                retval.Append("<span style='float: left; clear: both; padding-left: 25px; padding-top: 10px;text-decoration: underline;'>Additional Comments</span>")
                                ' Comments are HTML-encoded before being placed in the markup.
                                retval.AppendFormat("<span style='float: left; clear: both; padding-left: 25px;'>{0}</span>", WebUtility.HtmlEncode(oScoring.ScoringComments.ToString))
                            End If
                        Next

                    End If

                End If
            Next

            Return retval.ToString

        End Function
        ''' <summary>
        ''' Turns one scoring row into display text according to the question's answer type,
        ''' HTML-encoding the text taken from the row or the subcode cache.
        ''' </summary>
        Private Function GetScoreForNominee(ByVal oScoring As IAwardReviewerScoring, ByVal oQuestion As IAwardProgramAwardScoringQuestion) As String
            Dim obj As IApplicationSubcode
            Dim oSubCodes As IApplicationSubcodes
            Dim retval = String.Empty
            Dim subcode As String
            Select Case oQuestion.AnswerTypeCodeString
                Case "TEXT_BOX"
                    retval = WebUtility.HtmlEncode(oScoring.ScoringAnswerText)

                Case "CHECKBOX"
                    ' A checkbox answer stores selected subcodes as comma-separated text; an empty
                    ' answer yields an empty string.
                    If String.IsNullOrEmpty(oScoring.ScoringAnswerText) = False Then
                        oSubCodes = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("AWD", "SCORING_ANSWER", oQuestion.AnswerValidationCode.Code)
                        ' Example: "A, B" splits into "A" and " B"; each is trimmed before lookup
                        ' and written on its own line ending in <BR/>.
                        For Each subcode In oScoring.ScoringAnswerText.Split(","c)
                            ' Empty pieces, such as those from a trailing comma, are skipped.
                            If String.IsNullOrEmpty(subcode) = False Then
                                obj = CType(oSubCodes.FindObject("Subcode", subcode.Trim), IApplicationSubcode)
                                If obj IsNot Nothing Then
                                    retval = String.Format("{0}{1}<BR/>", retval, WebUtility.HtmlEncode(obj.Description))
                                Else
                                    ' A subcode not found in the list is shown as the encoded
                                    ' entry itself.
                                    retval = String.Format("{0}{1}<BR/>", retval, WebUtility.HtmlEncode(subcode.Trim))
                                End If

                            End If
                        Next
                    End If

                Case "DATE"
                    ' An unset date renders as the short form of the default DateTime value.
                    retval = oScoring.ScoringAnswerDate.ToShortDateString
                Case Else
                    ' Any other answer type is treated as a single subcode, resolved to its
                    ' description through the same AWD / SCORING_ANSWER validation list.
                    Dim subCode1 = CachedApplicationData.ApplicationDataCache.ApplicationSubCode("AWD", "SCORING_ANSWER", oQuestion.AnswerValidationCode.Code, oScoring.ScoringAnswerSubcode)
                    If subCode1 IsNot Nothing Then
                        retval = WebUtility.HtmlEncode(subCode1.Description)
                    Else
                        retval = WebUtility.HtmlEncode(oScoring.ScoringAnswerSubcode)
                    End If
            End Select

            Return retval
        End Function

        Private Function IsDueDateChangeValid(ByVal newReviewDate As DateTime) As Boolean
            Dim IsDueDateChangeInvalid As Boolean
            ' The date is invalid when it is before the nomination begin date, or after the
            ' decision date when one is set; an unset decision date means there is no upper bound.
            IsDueDateChangeInvalid = newReviewDate < AwardReviewProcess.AwardInfo.NominationBeginDate OrElse (AwardReviewProcess.AwardInfo.DecisionDate <> Nothing AndAlso newReviewDate > AwardReviewProcess.AwardInfo.DecisionDate)
            ' The issue is asserted with the invalid flag itself, so a valid date does not raise
            ' it.
            InvalidNominationDateIssue.Assert(IsDueDateChangeInvalid, Me, "ReviewDueDate", "Review due date cannot be less than Award Program nomination begin date or greater than Award Program decision date.")

            Return Not (IsDueDateChangeInvalid)
        End Function

        Private Sub SetReadOnly()
			' Rubric Score is read-only if UseScoringQuestionsFlag = True. (i.e field RubricScore is enabled and field TotalScore is read-only)
			' Total score is read-only if UseScoringQuestionsFlag = False. (i.e Total position is enabled and field Rubric Score is read-only)
			[ReadOnly]("Score") = AwardReviewProcess.UseScoringQuestionsFlag

			' Median and Average scores have the same editability as Rubric Score
			[ReadOnly]("MedianScore") = [ReadOnly]("Score")
			[ReadOnly]("AverageScore") = [ReadOnly]("Score")

			' Review Date is read-only unless the Review Status is Complete
			[ReadOnly]("ReviewDate") = Not StringsEqual(ReviewStatusCodeString, "COMPLETE")
		End Sub

		Private Sub UpdateDates()
			' Runs on status and stage changes and in SetDefaults.
			Dim Complete As Boolean = StringsEqual(ReviewStatusCodeString, "COMPLETE")

			' Update the review date read-only attribute
			[ReadOnly]("ReviewDate") = Not Complete

            ' Use the date_time server Date.

            ' Default Assigned Date to Today's Date if user selects Assigned.
            If StringsEqual(ReviewStatusCodeString, "ASSIGNED") AndAlso AssignedDate = Nothing Then
                ' This runs on every status, stage and default change, so a COMPLETE review gets
                ' ReviewDate set to the server's current date only while it is unset.
                AssignedDate = ServerDateTime.Date
            ElseIf StringsEqual(ReviewStatusCodeString, "COMPLETE") AndAlso ReviewDate = Nothing Then
                ' Default Review Date to Today's Date if user selects Complete.
                ReviewDate = ServerDateTime.Date
            End If

            ' Clear the review date unless the review status is Complete
            If Not Complete AndAlso ReviewDate <> Nothing Then
                ' The read-only flag is lifted for the assignment and restored afterwards, so a
                ' non-COMPLETE status always ends with ReviewDate empty and locked.
                [ReadOnly]("ReviewDate") = False
				ReviewDate = Nothing
				[ReadOnly]("ReviewDate") = Not Complete
			End If
        End Sub

		Private Sub CalculateScores()
			' Rubric mode keeps AverageScore and MedianScore equal to the entered Score and skips
			' the scoring-question calculation. If there is no review process, execution falls
			' through to the COMPLETE check.
			If AwardReviewProcess IsNot Nothing AndAlso Not AwardReviewProcess.UseScoringQuestionsFlag Then
				AverageScore = Score
				MedianScore = Score

				Exit Sub
			End If

			' Scores derived from scoring questions are only recomputed once the review is
			' COMPLETE; until then earlier values stay.
			If Not StringsEqual(ReviewStatusCodeString, "COMPLETE") Then
				Exit Sub
			End If

			' The three score fields are unlocked so the calculated values can be written, then
			' locked again below.
			[ReadOnly]("Score") = False
			[ReadOnly]("AverageScore") = False
			[ReadOnly]("MedianScore") = False

			' Clearing the cache forces GetReviewScores to rebuild from the current scorings
			' rather than reuse an earlier list.
			_reviewScores = Nothing
			' The total is a sum of integers, so CInt does not lose a fraction here.
			Score = CInt(CalculateTotalScore())
			AverageScore = CDec(CalculateAverageScore())
			MedianScore = CDec(CalculateMedianScore())

			[ReadOnly]("Score") = True
			[ReadOnly]("AverageScore") = True
			[ReadOnly]("MedianScore") = True
		End Sub

        ' Look for an existing reviewer in the same review stage whose status is not DECLINED.
        Private Function IsReviewerValid() As Boolean
            ' A reviewer with no ids at all is treated as valid, leaving required-field checks to
            ' other validation.
            If AwardReviewerId = 0 AndAlso String.IsNullOrEmpty(MasterCustomerId) AndAlso SubCustomerId = 0 Then
                Return True
            End If

            Dim reviewerKeys As Hashtable = New Hashtable
            reviewerKeys.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
            reviewerKeys.Add("SUB_CUSTOMER_ID", SubCustomerId)
            reviewerKeys.Add("AWARD_REVIEWER_ID", AwardReviewerId)
            reviewerKeys.Add("REVIEW_STAGE_CODE", ReviewStageCodeString)
            ' Combined with the not-equal operator below, this matches only program reviewer
            ' records whose status is anything other than DECLINED.
            reviewerKeys.Add("REVIEWER_STATUS_CODE", "DECLINED")

            Dim operators As New Hashtable
            operators.Add("REVIEWER_STATUS_CODE", QueryOperatorType.OpNotEqual)

            ' Returns True when a matching non-declined reviewer exists for this customer,
            ' reviewer id and stage.
            Return AwardCommon.IsRecordExist("AWD_PROGRAM_REVIEWER", reviewerKeys, operators)
        End Function

        ' Make sure only one oNominee Review per Review_stage_code within an Award 
        Private Function IsDuplicateRecord() As Boolean
            ' Without a customer there is nothing to compare, so it is never a duplicate.
            If String.IsNullOrEmpty(MasterCustomerId) Then Return False

            ' A saved record whose customer ids are unchanged is not checked again.
            If Not IsNewObjectFlag AndAlso (IsPropertyValueChanged("MasterCustomerId") OrElse IsPropertyValueChanged("SubCustomerId")) = False Then Return False

            ' 1) Let's first check the current collection container to search for duplicate keys and avoid sending Select statement to the DB

            If Container IsNot Nothing AndAlso Container.Count > 1 Then
                Dim reviewerContainer As IAwardNomineeReviewers = CType(Container, IAwardNomineeReviewers)
                Dim searchKeys As New ListDictionary
                searchKeys.Add("AwardId", AwardId)
                searchKeys.Add("AwardNomineeId", AwardNomineeId)
                searchKeys.Add("ReviewStageCodeString", ReviewStageCodeString)
                searchKeys.Add("MasterCustomerId", MasterCustomerId)
                searchKeys.Add("SubCustomerId", SubCustomerId)


                Dim objs() As IBusinessObject = reviewerContainer.FindAll(searchKeys)

                ' A single match can be this object itself, so only two or more matches count as a
                ' duplicate.
                If objs.Length > 1 Then Return True
            End If

            ' 2) Now check the DB to search for duplicate keys.
            Dim reviewerKeys As Hashtable = New Hashtable
            reviewerKeys.Add("AWARD_ID", AwardId)
            reviewerKeys.Add("AWARD_NOMINEE_ID", AwardNomineeId)
            reviewerKeys.Add("REVIEW_STAGE_CODE", ReviewStageCodeString)
            reviewerKeys.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
            reviewerKeys.Add("SUB_CUSTOMER_ID", SubCustomerId)

            ' The database check runs even when the in-memory search found no duplicates. It uses
            ' the same award, nominee, stage and customer keys against the nominee reviewer table.
            Return AwardCommon.IsRecordExist("AWD_NOMINEE_REVIEWER", reviewerKeys, Nothing)
        End Function

#End Region

#Region " Accessory Methods "
        Private Function GetReviewScores() As List(Of Integer)
			If _reviewScores Is Nothing Then
                ' Built on first call and reused until CalculateScores clears it. Scores from all scorings are
                ' flattened and sorted ascending, and CalculateMedianScore relies on that order.
                _reviewScores = (From scoringAnswer As IAwardReviewerScoring In ReviewerScorings
                                 From reviewScore In scoringAnswer.GetScores()
                                 Order By reviewScore
                                 Select reviewScore).ToList()
			End If

			Return _reviewScores
		End Function
#End Region

	End Class

    <Serializable()> _
    Public Class AwardNomineeReviewerView
        Inherits CALNENIX.API.Generated.AwardInfo.AwardNomineeReviewerView
#Region " Protected Variables "
        Private _LastFirstName As String
        Private _LabelName As String
        Private _EmployerName As String
        Private _EmployerFetched As Boolean
        Private _FormattedReviewerScoring As String


#End Region

#Region " Constructors "

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
#Region " Public Properties "

        ''' <summary>
        ''' The view's average score comes from the related reviewer info rather than from a stored
        ''' column. It is 0 when no reviewer info is available.
        ''' </summary>
        Public Overrides ReadOnly Property ReviewAverageScore As Decimal
            Get
                If ReviewerInfo Is Nothing Then
                    Return 0
                End If

                ' Computed on every read; the result of CalculateAverageScore is already rounded
                ' to two places.
                Return CDec(ReviewerInfo.CalculateAverageScore)
            End Get
        End Property

#End Region


    End Class

End Namespace
