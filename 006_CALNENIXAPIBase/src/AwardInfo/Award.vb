' Two business objects extend generated award classes: one holds a nominee's answer to a
' nomination question, the other a recognition given to a nominee. For a new answer, setting the
' question id or calling SetDefaults applies the question's settings: default subcode, which
' fields are required or read-only, and a sort order after the existing answers to that question.
' Validate adds a duplicate-answer check that looks first at sibling objects in the same
' container, then at the AWD_NOMINEE_QUESTION table. For recognitions, setting ids copies customer
' and level values from related info objects, and Validate checks the remaining award quantity and
' the award date.
Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.AwardInfo
Imports CALNENIX.API.Generated.AwardInfo
Imports CALNENIX.API.CustomerInfo
Namespace AwardInfo
    <Serializable()>
    Public Class AwardNomineeQuestion
        Inherits CALNENIX.API.Generated.AwardInfo.AwardNomineeQuestion
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub


        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property Response As String
            Get
                Return MyBase.Response
            End Get
            Set(ByVal Value As String)
                ' Trailing spaces are removed on every assignment, so a padded value and its
                ' trimmed form are stored the same way.
                MyBase.Response = Value.TrimEnd()
            End Set
        End Property

        Public Overrides Property AwardNominationQuestionId As Long
            Get
                Return MyBase.AwardNominationQuestionId
            End Get
            Set(value As Long)
                MyBase.AwardNominationQuestionId = value
                ' Choosing a question re-applies its defaults; SetDefaultAnswer does nothing
                ' unless the object is new, the id is above 0 and QuestionInfo resolves.
                SetDefaultAnswer()
            End Set
        End Property
        Public Overrides Property ResponseSubcode As String
            Get
                Return MyBase.ResponseSubcode
            End Get
            Set(value As String)
                MyBase.ResponseSubcode = value
            End Set
        End Property
        Public Overrides ReadOnly Property QuestionDescription As String
            Get
                ' Gives an empty string rather than Nothing when the question cannot be resolved.
                If QuestionInfo IsNot Nothing Then
                    Return QuestionInfo.Description
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property IsLastRecord As Boolean
            Get
                ' True only for questions that allow multiple answers, when this answer's
                ' SortOrder equals the highest SortOrder among container items with the same
                ' question and nomination ids. Single-answer questions always give False.
                If QuestionInfo IsNot Nothing AndAlso QuestionInfo.AllowMultipleAnswersFlag AndAlso
                    Container.Cast(Of Object)().Where(Function(obj) obj.AwardNominationQuestionId = AwardNominationQuestionId AndAlso obj.AwardNomineeNominationId = AwardNomineeNominationId).Select(Function(obj) obj.SortOrder).Max = SortOrder _
                    Then
                    Return True
                End If

                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsOnlyOneAnswerExists As Boolean
            Get
                ' True only for multi-answer questions where exactly one container item matches
                ' this question and nomination; a count of 0 or 2 or more gives False.
                If QuestionInfo IsNot Nothing AndAlso QuestionInfo.AllowMultipleAnswersFlag AndAlso
                    Container.Cast(Of Object)().Where(Function(obj) obj.AwardNominationQuestionId = AwardNominationQuestionId AndAlso obj.AwardNomineeNominationId = AwardNomineeNominationId).Select(Function(obj) obj).Count() = 1 _
                    Then
                    Return True
                End If

                Return False
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true only for a new object whose answer is a duplicate by
            ' ValidateDuplicateAnswer; saved objects skip the check.
            DuplicateRecordIssue.Assert(Me.IsNewObjectFlag AndAlso ValidateDuplicateAnswer(), Me, "Nomination Question Answer", "Answer exists for this question, cannot have multiple answers for this question.")

        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' Base defaults run first, then the question-driven defaults are applied on top.
            SetDefaultAnswer()
        End Sub

        ''' <summary>
        ''' Gets the maximum SortOrder for the same question
        ''' </summary>
        ''' <returns>The maximum SortOrder in the container of the same question, or in the database of the same question of the same nomination</returns>
        Private Function GetMaxSortOrder() As Integer
            ' When the parent is a nomination, the answers are held in memory, so the maximum is
            ' taken over the container items with the same question id only.
            If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IAwardNomineeNomination Then
                Return Me.Container.Cast(Of Object)().Where(Function(obj) obj.AwardNominationQuestionId = AwardNominationQuestionId).Select(Function(obj) obj.SortOrder).Max
            End If
            ' Without such a parent the database is asked; ISNULL makes the result 0 when the
            ' nomination has no stored answers to this question.
            Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM AWD_NOMINEE_QUESTION WHERE AWARD_ID = {0} AND AWARD_NOMINEE_NOMINATION_ID={1} AND AWARD_NOMINATION_QUESTION_ID={2} ", Me.AwardId, Me.AwardNomineeNominationId, Me.AwardNominationQuestionId))
        End Function

        Private Sub SetDefaultAnswer()
            ' All defaults depend on the question record, so nothing is changed until the question
            ' id is set and QuestionInfo resolves.
            If Me.IsNewObjectFlag AndAlso AwardNominationQuestionId > 0 AndAlso QuestionInfo IsNot Nothing Then
                ' A default subcode is copied only when the question uses validation codes and
                ' defines a non-empty default.
                If QuestionInfo.IsValidationCodesRequired AndAlso Not String.IsNullOrEmpty(QuestionInfo.DefaultAnswerSubcodeString) Then
                    ResponseSubcode = QuestionInfo.DefaultAnswerSubcodeString
                End If
                ' Comments are read-only unless the question allows them.
                Me.ReadOnly("ResponseComment") = Not QuestionInfo.AllowCommentsFlag
                ' Answer type names are compared ignoring case: TEXT_BOX and CHECKBOX require
                ' Response, DATE requires ResponseDate.
                Me.Required("Response") = String.Equals(QuestionInfo.AnswerTypeCodeString, "TEXT_BOX", StringComparison.InvariantCultureIgnoreCase) OrElse String.Equals(QuestionInfo.AnswerTypeCodeString, "CHECKBOX", StringComparison.InvariantCultureIgnoreCase)
                Me.Required("ResponseDate") = String.Equals(QuestionInfo.AnswerTypeCodeString, "DATE", StringComparison.InvariantCultureIgnoreCase)
                ' A subcode is required for coded questions except CHECKBOX ones, whose answer
                ' lives in Response.
                Me.Required("ResponseSubcode") = QuestionInfo.IsValidationCodesRequired AndAlso Not String.Equals(QuestionInfo.AnswerTypeCodeString, "CHECKBOX", StringComparison.InvariantCultureIgnoreCase)
                ' The sort order follows the other answers to the same question in the same
                ' nomination.
                SortOrder = GetMaxSortOrder()
                ' A maximum of 0 means no earlier answer, so the first answer starts at the
                ' question's own sort order times 100; for question sort order 3 that gives 300,
                ' and a later answer, finding 300, gets 301.
                If SortOrder = 0 Then
                    If AwardNominationQuestionId > 0 AndAlso QuestionInfo IsNot Nothing Then
                        SortOrder = QuestionInfo.SortOrder * 100
                    End If
                Else
                    'increment sort order by one
                    SortOrder += 1
                End If

            End If
        End Sub

        ''' <summary>
        ''' Returns True when an answer already exists for a question that allows only one;
        ''' multi-answer questions and saved objects always return False.
        ''' </summary>
        Private Function ValidateDuplicateAnswer() As Boolean
            Dim IsDuplicated As Boolean = False
            If Me.IsNewObjectFlag AndAlso QuestionInfo IsNot Nothing AndAlso Not QuestionInfo.AllowMultipleAnswersFlag Then
                ' Counts container items with the same nomination, question and award; more than 1
                ' counts as a duplicate.
                IsDuplicated = Me.Container.Cast(Of Object).Where(Function(obj) obj.AwardNomineeNominationId = AwardNomineeNominationId AndAlso obj.AwardNominationQuestionId = AwardNominationQuestionId AndAlso obj.AwardId = AwardId).Select(Function(obj) obj.AwardNomineeResponseId).Count > 1
                If Not IsDuplicated Then
                    Dim nominationParas As New Hashtable From {
                                {"AWARD_NOMINEE_NOMINATION_ID", AwardNomineeNominationId},
                                {"AWARD_NOMINATION_QUESTION_ID", AwardNominationQuestionId},
                                {"AWARD_ID", AwardId}
                                        }
                    ' When the container shows no duplicate, the table is checked for a stored row
                    ' with the same three ids.
                    IsDuplicated = AwardCommon.IsRecordExist("AWD_NOMINEE_QUESTION", nominationParas, Nothing)
                End If
            End If

            Return IsDuplicated
        End Function

    End Class
    <Serializable()>
    Public Class AwardNomineeRecognition
        Inherits CALNENIX.API.Generated.AwardInfo.AwardNomineeRecognition

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
        End Sub


        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Overrides Property AwardId As Long
            Get
                Return MyBase.AwardId
            End Get
            Set(ByVal Value As Long)
                ' The base value is stored before the related info objects are read.
                MyBase.AwardId = Value
                ' Customer ids and recognition level are filled only for a new object that has no
                ' MasterCustomerId yet, so values already entered are not overwritten.
                If String.IsNullOrEmpty(MasterCustomerId) AndAlso IsNewObjectFlag Then
                    If Not AwardNomineeInfo Is Nothing Then
                        MasterCustomerId = AwardNomineeInfo.MasterCustomerId
                        SubCustomerId = AwardNomineeInfo.SubCustomerId
                    End If

                    If Not AwardProgramRecognitionInfo Is Nothing Then
                        RecognitionLevelCode = AwardProgramRecognitionInfo.RecognitionLevelCode
                    End If
                End If
            End Set
        End Property

        Public Overrides Property AwardRecognitionId As Long
            Get
                Return MyBase.AwardRecognitionId
            End Get
            Set(ByVal Value As Long)
                MyBase.AwardRecognitionId = Value
                ' The level is copied from the program recognition only when both the recognition
                ' and the program info are present.
                If Not (AwardProgramRecognitionInfo Is Nothing) And Not (AwardProgramInfo Is Nothing) Then
                    RecognitionLevelCode = AwardProgramRecognitionInfo.RecognitionLevelCode
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property SortOrder As Integer
            Get
                If AwardProgramRecognitionInfo IsNot Nothing Then Return AwardProgramRecognitionInfo.SortOrder
                ' Nothing for an Integer gives 0 when no program recognition is found.
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property AwardLevel As String
            Get
                If AwardProgramRecognitionInfo IsNot Nothing Then
                    ' The level code's description is preferred; when it is empty the raw code
                    ' string is shown.
                    If Not String.IsNullOrEmpty(AwardProgramRecognitionInfo.RecognitionLevelCode.Description) Then
                        Return AwardProgramRecognitionInfo.RecognitionLevelCode.Description
                    End If
                    Return AwardProgramRecognitionInfo.RecognitionLevelCodeString
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property AwardWinnerName As String
            Get
                If CustomerInfo IsNot Nothing Then Return CustomerInfo.LastFirstName
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property AwardAmount As Decimal
            Get
                If AwardProgramRecognitionInfo IsNot Nothing Then Return AwardProgramRecognitionInfo.AwardedAmount
                ' Nothing for a Decimal gives 0 when no program recognition is found.
                Return Nothing
            End Get
        End Property

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true only when the level code differs, ignoring case, from its
            ' original value and no capacity is left at that level; an unchanged level skips the
            ' query.
            NomineeRecognitionIssue.Assert(Not (String.Equals(Me.RecognitionLevelCodeString, Me.GetOriginalPropertyValue("RecognitionLevelCode"), StringComparison.CurrentCultureIgnoreCase) OrElse IsNomineeRecognitionValid()), Me)
            ' The condition is true when the award date falls before the program's nomination
            ' begin date.
            InvalidNominationDateIssue.Assert(Me.AwardDate < AwardProgramInfo.NominationBeginDate, Me, "AwardDate", "Recognition date cannot less than Nomination Begin date.")
        End Sub

        ''' <summary>
        ''' True when the award has a program recognition at this level whose AWARD_QTY is above the
        ''' highest AWARD_WINNER_NO already recorded for it; with AWARD_QTY 3 and winners numbered
        ''' up to 3, 3 &gt; 3 fails, the count is 0 and the result is False.
        ''' </summary>
        Private Function IsNomineeRecognitionValid() As Boolean
            Dim builder As New System.Text.StringBuilder()
            builder.Append(" SELECT count(1) FROM AWD_PROGRAM_RECOGNITION APR WITH (NOLOCK) ")
            ' Single quotes in the level code are doubled so the value stays inside its SQL string
            ' literal.
            builder.Append(" WHERE APR.AWARD_ID =" & AwardId & " AND APR.RECOGNITION_LEVEL_CODE = '" & Replace(RecognitionLevelCodeString, "'", "''") & "' ")
            builder.Append(" AND APR.AWARD_QTY > (")
            ' ISNULL turns a recognition with no winners yet into 0, so any positive AWARD_QTY
            ' leaves room.
            builder.Append(" SELECT ISNULL(MAX(ANR.AWARD_WINNER_NO),0) ")
            builder.Append(" FROM AWD_NOMINEE_RECOGNITION ANR WITH (NOLOCK)")
            builder.Append(" WHERE ANR.AWARD_RECOGNITION_ID = APR.AWARD_RECOGNITION_ID )")

            Return AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(builder.ToString()) > 0
        End Function

    End Class

End Namespace
