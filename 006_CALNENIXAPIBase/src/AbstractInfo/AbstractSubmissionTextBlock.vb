' Represents one text-block answer within an abstract submission and keeps its derived fields
' locked. Setting the control id copies sequence, block type and heading from the linked control
' record. Setting the block text recomputes the word count. AnswerConsolidatedValue reduces the
' answer to one string according to the answer type, and Validate passes that string to the
' private checks for required answers, text length and format.
Imports CALNENIX.Common
Imports CALNENIX.API.Core

Namespace AbstractInfo
	<Serializable()> _
	Public Class AbstractSubmissionTextBlock
		Inherits Generated.AbstractInfo.AbstractSubmissionTextBlock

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
		''' Each write refreshes the fields copied from the control record. They are unlocked only
		''' while the copy runs, so they cannot drift from the chosen control.
		''' </summary>
		Public Overrides Property AbstractCallSubmissionTypeTextBlockControlId() As Long
			Get
				Return MyBase.AbstractCallSubmissionTypeTextBlockControlId
			End Get
			Set(ByVal Value As Long)
				MyBase.AbstractCallSubmissionTypeTextBlockControlId = Value

				SetReadOnlyFields(False)

				If AbstractCallSubmissionTypeTextBlockControlInfo IsNot Nothing Then
					BlockSequence = AbstractCallSubmissionTypeTextBlockControlInfo.BlockSequence
					BlockTypeCode = BlockTypeCode.List(AbstractCallSubmissionTypeTextBlockControlInfo.BlockTypeCodeString).ToCodeObject
					Heading = AbstractCallSubmissionTypeTextBlockControlInfo.InstructionText

				Else
					' With no control record, the copied fields are cleared rather than left
					' holding values from an earlier control.
					BlockSequence = 0
					BlockTypeCode.ResetCodeValue()
					Heading = ""
				End If

				SetReadOnlyFields(True)

			End Set
		End Property

		Public Overrides Property BlockText() As String
			Get
				Return MyBase.BlockText
			End Get
			Set(ByVal Value As String)
				MyBase.BlockText = Value

				' WordCount is opened only around this one assignment; setting the text to "  Two
				' short  words " stores 3.
				[ReadOnly]("WordCount") = False
				WordCount = CountWords(BlockText)
				[ReadOnly]("WordCount") = True
			End Set
		End Property

		''' <summary>
		''' The number of words in Text: runs of characters between white space.
		''' </summary>
		Private Shared Function CountWords(ByVal Text As String) As Integer
			If String.IsNullOrWhiteSpace(Text) Then Return 0
			' A null separator array makes Split break on any white space, and RemoveEmptyEntries
			' drops the gaps that runs of spaces leave, so "a  b" counts as 2.
			Return Text.Split(CType(Nothing, Char()), StringSplitOptions.RemoveEmptyEntries).Length
		End Function

		''' <summary>
		''' A missing control record, or any other answer type such as HEADING, yields an empty
		''' string, and the checks below treat that as no answer.
		''' </summary>
		Public Overrides ReadOnly Property AnswerConsolidatedValue() As String
			Get
				Dim out As String = String.Empty

				If AbstractCallSubmissionTypeTextBlockControlInfo IsNot Nothing Then
					Select Case AbstractCallSubmissionTypeTextBlockControlInfo.AnswerTypeCodeString

						Case "TEXT_BOX", "TEXT_EDITOR", "NUMERIC"
							out = BlockText

						Case "DATEPICKER"
							out = BlockAnswerDate

						Case "DROP_DOWN", "YES_NO"
							out = BlockAnswerSubcode.Code

					End Select
				End If

				Return out
			End Get
		End Property


		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()

			SetReadOnlyFields(True)
		End Sub

		''' <summary>
		''' Assigning the id runs the setter above, so sequence, type and heading are copied as part
		''' of setting the defaults. With no submission, the id keeps the base default.
		''' </summary>
		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()

			If AbstractSubmissionInfo IsNot Nothing Then
				AbstractCallSubmissionTypeTextBlockControlId = GetTextBlockControlId()
			End If
		End Sub

		Public Overrides Sub OnFillComplete()
			' Property change notifications stay off while the base fill runs and the fields are
			' relocked.
			DisableNotifyPropertyChange = True

			MyBase.OnFillComplete()

			SetReadOnlyFields(True)

			DisableNotifyPropertyChange = False
		End Sub

#Region " Validate "

		''' <summary>
		''' Validation stops after flagging a missing control. Otherwise, a type that does not use
		''' text blocks raises an issue. An inactive or HEADING control raises the
		''' should-not-be-answered issue, and an answerable control runs only the checks its
		''' settings ask for.
		''' </summary>
		Public Overrides Sub Validate()
			MyBase.Validate()

			Dim AuthDisControlExistsFlag As Boolean

			Dim AuthDisControlInfo As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl = Nothing
			AuthDisControlInfo = Me.AbstractCallSubmissionTypeTextBlockControlInfo
			RequiredPropertyIssue.Assert(AuthDisControlInfo Is Nothing, Me, "AbstractCallSubmissionTypeTextBlockControlId")
			If AuthDisControlInfo Is Nothing Then
				Exit Sub
			End If
			AuthDisControlExistsFlag = AuthDisControlInfo.AbstractCallSubmissionTypeInfo.UseTextBlocksFlag

			UseAuthorDisclosureQuestionFlagIssue.Assert(AuthDisControlExistsFlag = False, Me)
			If AuthDisControlExistsFlag = True Then
				Dim foo As Boolean = AuthDisControlInfo.ActiveFlag = True AndAlso Not (String.Equals(AuthDisControlInfo.AnswerTypeCodeString, "HEADING"))
				Dim AnswerOnInactiveControlFlag As Boolean = (foo = False)
				QuestionShouldNotAnsweredIssue.Assert(AnswerOnInactiveControlFlag = True, Me)
				If AnswerOnInactiveControlFlag = False Then
					If AuthDisControlInfo.AnswerRequiredFlag = True Then
						CheckAnswerRequired(AuthDisControlInfo)
					End If
					' A MaxCharacterCount of zero means no length limit.
					If Not AuthDisControlInfo.MaxCharacterCount = 0 Then
						CheckAnswerTextLength(AuthDisControlInfo)
					End If
					If StringInArr(AuthDisControlInfo.AnswerTypeCodeString, "DATEPICKER", "NUMERIC", "YES_NO") Then
						CheckInvalidAnswer(AuthDisControlInfo)
					End If
				End If
			End If
		End Sub
#End Region

#Region " Private Methods "

		''' <summary>
		''' WordCount stays read-only whatever the flag is.
		''' </summary>
		Private Sub SetReadOnlyFields(ByVal oReadOnly As Boolean)

			[ReadOnly]("BlockSequence") = oReadOnly
			[ReadOnly]("BlockTypeCode") = oReadOnly
			[ReadOnly]("Heading") = oReadOnly

			[ReadOnly]("WordCount") = True


		End Sub
		'Get TextBlockControlId from AbstractCallSubmissionTypeTextBlock table based on the existing abstractsubmission
		Private Function GetTextBlockControlId() As Integer
			' The four submission values form the lookup key into the control table, and the
			' result is narrowed to Integer.
			Dim ReturnValue As Long

			'fill the hashtable
			Dim htPkValues As New Hashtable
			htPkValues.Add("ORG_ID", AbstractSubmissionInfo.OrganizationId)
			htPkValues.Add("ORG_UNIT_ID", AbstractSubmissionInfo.OrganizationUnitId)
			htPkValues.Add("ABS_CALL_CODE", AbstractSubmissionInfo.AbstractCallCode)
			htPkValues.Add("SUBMISSION_TYPE_CODE", AbstractSubmissionInfo.SubmissionTypeCode)
			Return CInt(AbstractCommon.GetColumnValue("ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL", "ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL_ID", True, htPkValues, ReturnValue))
		End Function

		Private Sub CheckAnswerRequired(ByVal oAuthDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)

			' A date equal to Date.MinValue counts as empty, the same as missing text.
			Dim AnswerIsEmpty As Boolean = String.IsNullOrEmpty(AnswerConsolidatedValue)
			If Not AnswerIsEmpty AndAlso oAuthDisControl.AnswerTypeCodeString = "DATEPICKER" Then
				AnswerIsEmpty = IsDate(AnswerConsolidatedValue) AndAlso CDate(AnswerConsolidatedValue) = Date.MinValue
			End If

			AnswerRequiredIssue.Assert(AnswerIsEmpty, Me, oAuthDisControl.InstructionText)

		End Sub

		Private Sub CheckAnswerTextLength(ByVal oAuthDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)
			' Markup is stripped before counting, so only visible characters count toward the
			' limit.
			Dim AnswerTextTooLong As Boolean = (String.IsNullOrEmpty(AnswerConsolidatedValue) = False AndAlso _
					CALNENIX.Common.Functions.UnHtml(AnswerConsolidatedValue).Length > oAuthDisControl.MaxCharacterCount)
			AnswerTextLengthIssue.Assert(AnswerTextTooLong, Me, oAuthDisControl.InstructionText)

		End Sub
		Private Sub CheckInvalidAnswer(ByVal oAuthDisControl As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeTextBlockControl)

			Dim InvalidAnswerFlag As Boolean

			' Empty numeric and date answers pass this check and are left to the required check. A
			' YES_NO answer must be exactly "YES" or "NO", so an empty one is flagged.
			If oAuthDisControl.AnswerTypeCodeString = "NUMERIC" Then
				InvalidAnswerFlag = (String.IsNullOrEmpty(AnswerConsolidatedValue) = False AndAlso IsNumeric(AnswerConsolidatedValue) = False)
			ElseIf oAuthDisControl.AnswerTypeCodeString = "DATEPICKER" Then
				InvalidAnswerFlag = (String.IsNullOrEmpty(AnswerConsolidatedValue) = False AndAlso IsDate(AnswerConsolidatedValue) = False)
			Else
				InvalidAnswerFlag = (String.Equals(AnswerConsolidatedValue, "YES") = False AndAlso String.Equals(AnswerConsolidatedValue, "NO") = False)
			End If

			InvalidAnswerTextIssue.Assert(InvalidAnswerFlag, Me, oAuthDisControl.InstructionText)
		End Sub
#End Region

	End Class
End Namespace
