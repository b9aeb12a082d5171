' Adds rules to the generated submission-level disclosure answer. The question text is copied from
' the selected question control and kept read-only. Validate checks the answer against that
' control, following the same steps as the author disclosure record but without the customer
' fields or any flag update. AnswerConsolidatedValue picks the answer field by answer type and
' feeds the required, length and format checks.
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo
  <Serializable()>
  Public Class AbstractSubmissionDisclosure
    Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionDisclosure

#Region " Constructors "

    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The question text is unlocked just long enough to copy it from the control, or to clear it
    ''' when the id resolves to no control, and is then locked again.
    ''' </summary>
    Public Overrides Property AbstractCallSubmissionTypeDisclosureQuestionControlId As Long
      Set(Value As Long)
        MyBase.AbstractCallSubmissionTypeDisclosureQuestionControlId = Value
        [ReadOnly]("QuestionText") = False
        If AbstractCallSubmissionTypeDisclosureQuestionControlInfo IsNot Nothing Then
          QuestionText = AbstractCallSubmissionTypeDisclosureQuestionControlInfo.QuestionText
        Else
          QuestionText = ""
        End If
        [ReadOnly]("QuestionText") = True
      End Set
      Get
        Return MyBase.AbstractCallSubmissionTypeDisclosureQuestionControlId
      End Get
    End Property

    ''' <summary>
    ''' Returns the answer field for the control's answer type; for example, DROP_DOWN gives
    ''' DisclosureAnswerSubcode's Code. A missing control or an unlisted type such as HEADING gives
    ''' an empty string.
    ''' </summary>
    Public Overrides ReadOnly Property AnswerConsolidatedValue As String
      Get
        Dim oAnswerValue As String = String.Empty
        If Not AbstractCallSubmissionTypeDisclosureQuestionControlInfo Is Nothing Then
          Select Case (AbstractCallSubmissionTypeDisclosureQuestionControlInfo.AnswerTypeCodeString)
            Case "TEXT_BOX", "TEXT_EDITOR", "NUMERIC"
              oAnswerValue = DisclosureAnswerText
            Case "DATEPICKER"
              oAnswerValue = DisclosureAnswerDate
            Case "DROP_DOWN", "YES_NO"
              oAnswerValue = DisclosureAnswerSubcode.Code
          End Select
        End If
        Return oAnswerValue
      End Get
    End Property

#End Region

#Region " Row Handling "

    ''' <summary>
    ''' The question text only ever comes from the control, so it is locked when the row is built
    ''' and again after loading.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      ' Read-only flags for the Save functionality related fields are below.
      [ReadOnly]("QuestionText") = True
    End Sub

#End Region

#Region " Business Object Lifecycle "

    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()
    End Sub

    Public Overrides Sub OnFillComplete()
      Me.DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()
      [ReadOnly]("QuestionText") = True
      Me.DisableNotifyPropertyChange = False
    End Sub

#End Region

#Region " Validation "

    ''' <summary>
    ''' The control must exist, and if it is missing the issue is raised and the remaining checks
    ''' are skipped.
    ''' </summary>
    Public Overrides Sub Validate()
      Dim blnIssue As Boolean

      MyBase.Validate()

      ' Rule for AbstractCallSubmissionTypeDisclosureQuestionControlId. The Submission Disclosure Control is required.
      Dim oSubmissionDisclosureControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl = Nothing
      oSubmissionDisclosureControl = AbstractCallSubmissionTypeDisclosureQuestionControlInfo
      RequiredPropertyIssue.Assert(AbstractCallSubmissionTypeDisclosureQuestionControlInfo Is Nothing, Me, "AbstractCallSubmissionTypeDisclosureQuestionControlId")
      If oSubmissionDisclosureControl Is Nothing Then Exit Sub

      ' UseAuthorDisclosureQuestionFlag Issue variable
      blnIssue = oSubmissionDisclosureControl.AbstractCallSubmissionTypeInfo.UseSubmissionDisclosureQuestionFlag
      ' A call submission type that does not use submission disclosure questions is reported
      ' through UseAuthorDisclosureQuestionFlagIssue, and the answer checks are skipped.
      UseAuthorDisclosureQuestionFlagIssue.Assert(Not blnIssue, Me)

      If blnIssue Then
        'Field should not be answered.
        blnIssue = Not (oSubmissionDisclosureControl.ActiveFlag AndAlso Not String.Equals(oSubmissionDisclosureControl.AnswerTypeCode.Code, "HEADING"))
        QuestionShouldNotAnsweredIssue.Assert(blnIssue, Me)

        'AnswerRequiredFlag set true
        If Not blnIssue Then
          If oSubmissionDisclosureControl.AnswerRequiredFlag Then
            CheckAnswerRequired(oSubmissionDisclosureControl)
          End If

          'Check the length of the response is less than the maximum length.
          If oSubmissionDisclosureControl.MaxCharacterCount <> 0 Then
            CheckAnswerTextLength(oSubmissionDisclosureControl)
          End If

          'Need to check whether the response typed by user is valid or not.
          If Utilities.StringInArr(oSubmissionDisclosureControl.AnswerTypeCodeString, "DATEPICKER", "NUMERIC", "YES_NO") Then
            CheckInvalidAnswer(oSubmissionDisclosureControl)
          End If
        End If
      End If
    End Sub

#End Region

#Region " Answer Required, Submitted Answer Date Type, Exceed Max Text Length validation "

    ''' <summary>
    ''' An empty answer, or a DATEPICKER value that parses to Date.MinValue, counts as unanswered.
    ''' </summary>
    Private Sub CheckAnswerRequired(ByVal oSubDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
      'Check required
      Dim blnIssue As Boolean = String.IsNullOrEmpty(AnswerConsolidatedValue)

      If Not blnIssue AndAlso oSubDisControl.AnswerTypeCodeString = "DATEPICKER" Then
        blnIssue = (IsDate(AnswerConsolidatedValue) AndAlso CDate(AnswerConsolidatedValue) = Date.MinValue)
      End If

      AnswerRequiredIssue.Assert(blnIssue, Me, oSubDisControl.QuestionText)
    End Sub

    Private Sub CheckAnswerTextLength(ByVal oSubDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
      ' The answer is measured after Functions.UnHtml, so with MaxCharacterCount 10, 11 or more
      ' resulting characters raise the issue. An empty answer is left to the required check.
      Dim issue As Boolean = (Not String.IsNullOrEmpty(AnswerConsolidatedValue) AndAlso Functions.UnHtml(AnswerConsolidatedValue).Length > oSubDisControl.MaxCharacterCount)
      AnswerTextLengthIssue.Assert(issue, Me, oSubDisControl.QuestionText)
    End Sub

    Private Sub CheckInvalidAnswer(ByVal oSubDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeDisclosureQuestionControl)
      Dim blnIssue As Boolean

      If oSubDisControl.AnswerTypeCodeString = "NUMERIC" Then
        blnIssue = (Not String.IsNullOrEmpty(AnswerConsolidatedValue) AndAlso Not IsNumeric(AnswerConsolidatedValue))
      ElseIf oSubDisControl.AnswerTypeCodeString = "DATEPICKER" Then
        blnIssue = (Not String.IsNullOrEmpty(AnswerConsolidatedValue) AndAlso Not IsDate(AnswerConsolidatedValue))
      Else
        ' YES_NO is checked against DisclosureAnswerSubcodeString directly and must be exactly
        ' "YES" or "NO", so an empty subcode also fails.
        blnIssue = Not (String.Equals(DisclosureAnswerSubcodeString, "YES") OrElse String.Equals(DisclosureAnswerSubcodeString, "NO"))
      End If

      InvalidAnswerTextIssue.Assert(blnIssue, Me, oSubDisControl.QuestionText)
    End Sub

#End Region

  End Class
End Namespace
