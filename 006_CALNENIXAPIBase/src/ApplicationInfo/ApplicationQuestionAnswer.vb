' Turns one stored answer to a question into display text. QuestionResponse builds that text from
' AnswerText, AnswerSubcode or AnswerDate, resolving codes to descriptions through the application
' data cache and the linked ProductQuestion. Other read-only properties take the question code and
' text from ProductQuestion. IsLastRecord and IsOnlyOneAnswerExists compare this record with its
' siblings in the same Container that share order number, line number, product and question.
Imports CALNENIX.API.Core
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Common.Utilities
Namespace ApplicationInfo
    <Serializable()>
    Public Class ApplicationQuestionAnswer
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationQuestionAnswer

        ''' <summary>
        ''' Rebuilt on every read of QuestionResponse and not used elsewhere.
        ''' </summary>
        Private _QuestionResponse As String
        ''' <summary>
        ''' Keeps the last code read from ProductQuestion, which is returned when no ProductQuestion
        ''' is available.
        ''' </summary>
        Private _ApplicationQuestionCode As String

#Region "New()"
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, row As DataRow)
            MyBase.New(Container, row)
        End Sub
        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub
#End Region
        ''' <summary>
        ''' AnswerText is tried first, then AnswerSubcode, then AnswerDate, and the first non-empty
        ''' one decides the result. The field is reset first so no earlier response carries over.
        ''' </summary>
        Public Overrides ReadOnly Property QuestionResponse As String
            Get

                Dim arrAnswers As String()
                Dim ansSubCode As IApplicationSubcode
                Dim sbAnswer As Text.StringBuilder
                _QuestionResponse = String.Empty

                If AnswerText.Length > 0 Then

                    If Not ProductQuestion Is Nothing Then

                        ' Only CHECKBOX and RADIO_BUTTON text is treated as codes; any other type,
                        ' or a missing ProductQuestion, returns AnswerText unchanged.
                        If StringInArr(ProductQuestion.AnswerTypeCodeString, _
                                        "CHECKBOX", _
                                        "RADIO_BUTTON") Then

                            sbAnswer = New Text.StringBuilder
                            ' Each line-feed-separated piece is one subcode. Example: two lines
                            ' whose codes both resolve yield Description1, Description2. Blank
                            ' lines and codes with no cache entry are skipped, so if nothing
                            ' matches the result is an empty string.
                            arrAnswers = AnswerText.Split(New Char() {Chr(10)})
                            For Each strAnswer As String In arrAnswers
                                If Not String.IsNullOrWhiteSpace(strAnswer) Then
                                    ansSubCode = CachedApplicationData.ApplicationDataCache.ApplicationSubCode("MTG", _
                                                                                                            "QUESTION_ANSWER", _
                                                                                                            ProductQuestion.AnswerValidationCodeString, _
                                                                                                            strAnswer)
                                    If Not ansSubCode Is Nothing Then
                                        If sbAnswer.Length > 0 Then
                                            sbAnswer.Append(", ")
                                        End If
                                        sbAnswer.Append(ansSubCode.Description)
                                    End If
                                End If
                            Next
                            _QuestionResponse = sbAnswer.ToString()
                        Else
                            _QuestionResponse = AnswerText
                        End If
                    Else
                        _QuestionResponse = AnswerText
                    End If
                Else

                    ' A whitespace-only subcode fails this test and falls through to the date
                    ' branch. A subcode with no ProductQuestion or no cache entry leaves the
                    ' response empty.
                    If AnswerSubcode.Length > 0 AndAlso Not String.IsNullOrWhiteSpace(AnswerSubcode) Then
                        If Not ProductQuestion Is Nothing Then
                            ansSubCode = CachedApplicationData.ApplicationDataCache.ApplicationSubCode("MTG", _
                                                                                                   "QUESTION_ANSWER", _
                                                                                                   ProductQuestion.AnswerValidationCodeString, _
                                                                                                   AnswerSubcode)
                            If Not ansSubCode Is Nothing Then
                                _QuestionResponse = ansSubCode.Description
                            End If

                        End If
                    Else
                        ' The date is shown with default ToString formatting.
                        If Not IsDBNull(AnswerDate) Then
                            _QuestionResponse = AnswerDate.ToString()
                        End If
                    End If
                End If

                Return _QuestionResponse

            End Get
        End Property

        Public Overrides ReadOnly Property ApplicationQuestionCode As String
            Get
                If Not ProductQuestion Is Nothing Then
                    _ApplicationQuestionCode = ProductQuestion.ApplicationQuestionCode
                End If

                Return _ApplicationQuestionCode
            End Get
        End Property

        Public Overrides ReadOnly Property AnswerSubCodeDescription As String
            Get
                ' Uses ApplicationQuestionInfo's DefaultAnswerSubcode list rather than the cache,
                ' and returns an empty string when the subcode is blank or either object is
                ' missing.
                If Not String.IsNullOrWhiteSpace(AnswerSubcode) Then
                    If Not ApplicationQuestionInfo Is Nothing AndAlso Not ApplicationQuestionInfo.DefaultAnswerSubcode Is Nothing Then
                        Return ApplicationQuestionInfo.DefaultAnswerSubcode.List.GetDescription(AnswerSubcode)
                    End If
                End If
                Return String.Empty

            End Get
        End Property


        Public Overrides ReadOnly Property QuestionDescription As String
            Get
                If Not ProductQuestion Is Nothing Then

                    ' Reading this property fills an empty QuestionText from the question as a
                    ' side effect. The value returned is the ProductQuestion text even when
                    ' QuestionText already held something else.
                    If String.IsNullOrEmpty(QuestionText) Then QuestionText = ProductQuestion.QuestionText

                    Return ProductQuestion.QuestionText
                End If
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property IsLastRecord As Boolean
            Get
                If Not ProductQuestion Is Nothing Then
                    ' True only when multiple answers are allowed and this record holds the
                    ' highest QuestionResponseSeq among the matching siblings; for sequences 1, 2
                    ' and 3, only the record with 3 qualifies.
                    If ProductQuestion.AllowMultipleAnswersFlag _
                        AndAlso (From obj As IApplicationQuestionAnswer In Container _
                                   Where obj.OrderNumber = OrderNumber _
                                     AndAlso obj.OrderLineNumber = OrderLineNumber _
                                     AndAlso obj.ProductId = ProductId _
                                     AndAlso obj.ApplicationQuestionId = ApplicationQuestionId Select obj.QuestionResponseSeq).Max = QuestionResponseSeq Then

                        Return True
                    End If
                End If
                Return False
            End Get
        End Property
        Public Overrides ReadOnly Property IsOnlyOneAnswerExists As Boolean
            Get
                If Not ProductQuestion Is Nothing Then
                    ' Counts the matching siblings. Returns False whenever multiple answers are
                    ' not allowed, even when only one answer exists.
                    If ProductQuestion.AllowMultipleAnswersFlag _
                        AndAlso (From obj As IApplicationQuestionAnswer In Container _
                                   Where obj.OrderNumber = OrderNumber _
                                     AndAlso obj.OrderLineNumber = OrderLineNumber _
                                     AndAlso obj.ProductId = ProductId _
                                     AndAlso obj.ApplicationQuestionId = ApplicationQuestionId).Count = 1 Then
                        Return True
                    End If
                End If
                Return False
            End Get
        End Property

    End Class
End Namespace
