' Derives a reviewer scoring row's Score from the chosen answers. GetScores maps the answer
' subcode, or the comma-separated subcodes of a checkbox answer, to the integers in Option1 of the
' cached SCORING_ANSWER subcodes for the question's validation code. CalculateScore sums them.
' Validate stores the sum in Score, and only drop-down, radio-button and checkbox questions
' contribute.
Imports CALNENIX.API.Generated.AwardInfo

Namespace AwardInfo
    <Serializable()> Public Class AwardReviewerScoring
        Inherits CALNENIX.API.Generated.AwardInfo.AwardReviewerScoring

#Region "Constructors"

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)

            MyBase.New(info, context)

        End Sub

        Sub New()
            MyBase.New()
        End Sub

        Public Sub New(container As Core.IBusinessObjectCollection)
            MyBase.New(container)
        End Sub

        Public Sub New(container As Core.IBusinessObjectCollection, Row As DataRow)
            MyBase.New(container, Row)

        End Sub

        Public Sub New(schema As Core.ISchema)
            MyBase.New(schema)

        End Sub

#End Region


#Region "Overridden Properties"
        Public Overrides ReadOnly Property UseScoreInCalculation As Boolean
            Get
                If ReviewerQuestion IsNot Nothing Then
                    ' Matching ignores case, so "Checkbox" also counts. Any other answer type, or
                    ' a missing question, gives False and an empty score list.
                    Return String.Equals(ReviewerQuestion.AnswerTypeCodeString, "DROP_DOWN", StringComparison.InvariantCultureIgnoreCase) _
                        OrElse String.Equals(ReviewerQuestion.AnswerTypeCodeString, "RADIO_BUTTON", StringComparison.InvariantCultureIgnoreCase) _
                        OrElse String.Equals(ReviewerQuestion.AnswerTypeCodeString, "CHECKBOX", StringComparison.InvariantCultureIgnoreCase)
                Else
                    Return False
                End If
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' Recomputed for new rows and for saved rows whose answer changed.
            If IsNewObjectFlag OrElse IsPropertyValueChanged("ScoringAnswerSubcode") OrElse IsPropertyValueChanged("ScoringAnswerText") Then
                Score = CalculateScore()
            End If

        End Sub

#End Region

        Public Overrides Function GetScores() As Integer()
            Dim subCodes() As String = {}
            Dim availableAnswers As API.ApplicationInfo.IApplicationSubcodes
            Dim answerScore As Decimal = 0

            Dim answerScores As New List(Of Integer)

            If Not UseScoreInCalculation Then
                Return {}
            End If

            ' Checkbox answers keep several subcodes in ScoringAnswerText, split on commas without
            ' trimming, so spaces stay part of each code. Other types use the single
            ' ScoringAnswerSubcode.
            If String.Equals(ReviewerQuestion.AnswerTypeCodeString, "CHECKBOX", StringComparison.InvariantCultureIgnoreCase) AndAlso Not String.IsNullOrEmpty(ScoringAnswerText) Then
                subCodes = ScoringAnswerText.Split(CChar(","))
            ElseIf Not String.IsNullOrEmpty(ScoringAnswerSubcode) Then
                subCodes = {ScoringAnswerSubcode}
            End If

            availableAnswers = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("AWD", "SCORING_ANSWER", ReviewerQuestion.AnswerValidationCodeString)

            If availableAnswers IsNot Nothing AndAlso availableAnswers.Count > 0 Then
                ' Each chosen code takes the first subcode with exactly the same case-sensitive
                ' value; a code with no match or a non-integer Option1 adds nothing. For example,
                ' codes A and B whose Option1 values are 2 and 3 give {2, 3}.
                For Each code In subCodes
                    For Each answerCode As API.ApplicationInfo.IApplicationSubcode In availableAnswers
                        If String.Equals(answerCode.Subcode, code) Then
                            If Integer.TryParse(answerCode.Option1, answerScore) Then
                                answerScores.Add(Convert.ToInt32(answerScore))
                            End If
                            Exit For
                        End If

                    Next
                Next

            End If

            Return answerScores.ToArray


        End Function

        Protected Overrides Function CalculateScore() As Integer
            ' An empty array sums to 0, so unanswered or non-scoring questions score 0.
            Return GetScores.Sum()

        End Function


    End Class


End Namespace
