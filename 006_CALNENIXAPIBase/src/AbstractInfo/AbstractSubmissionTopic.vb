' Holds one topic chosen for an abstract submission. SetTopicCodeFilter passes the submission's
' call code, submission type and topic validation settings into the TopicCode list parameters, and
' it caches the validation control code. BuildRow uses that cached code to decide whether the
' free-text Topic or the coded TopicCode is editable and required. SetDefaults makes the first
' topic primary, and Validate asks the user to settle a second primary topic.
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports System.Web
Namespace AbstractInfo
	<Serializable()> _
	Public Class AbstractSubmissionTopic
		Inherits Generated.AbstractInfo.AbstractSubmissionTopic
		''' <summary>
		''' This stays empty until SetTopicCodeFilter runs, and BuildRow treats empty like any value
		''' other than NONE.
		''' </summary>
		Private _ValidateTopicControlCode As String = String.Empty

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

		Public Overrides Property TopicCode() As CALNENIX.API.Core.ICode
			Get
				Return MyBase.TopicCode
			End Get
			Set(ByVal Value As CALNENIX.API.Core.ICode)
				' Topic mirrors the code string and is normally locked, so it is unlocked only for
				' this copy.
				MyBase.TopicCode = Value

				[ReadOnly]("Topic") = False
				Topic = TopicCodeString
				[ReadOnly]("Topic") = True
			End Set
		End Property


		Protected Overrides Sub BuildRow()

			MyBase.BuildRow()

			' With NONE, Topic is typed freely and TopicCode is locked and optional. Any other
			' value locks Topic and makes TopicCode editable and required.
			[ReadOnly]("Topic") = IIf(StringsEqual(_ValidateTopicControlCode, "NONE"), False, True)
			[ReadOnly]("TopicCode") = IIf(StringsEqual(_ValidateTopicControlCode, "NONE"), True, False)
			Required("TopicCode") = IIf(StringsEqual(_ValidateTopicControlCode, "NONE"), False, True)

		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()
			SetTopicCodeFilter()
			' The topic becomes primary only when Container.FindAll finds no object with
			' PrimaryTopicFlag True.
			PrimaryTopicFlag = IIf(GetPrimaryTopicCount("PrimaryTopicFlag") = 0, True, False)
		End Sub
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			SetTopicCodeFilter()
		End Sub
#Region " Validate "
		Public Overrides Sub Validate()
			MyBase.Validate()

			ValidatePrimaryTopic("PrimaryTopicFlag")


		End Sub
#End Region

#Region " Private Methods "
		Private Sub SetTopicCodeFilter()

			If AbstractSubmissionInfo IsNot Nothing Then
				DirectCast(Schema.Item("TopicCode"), CodePropertyInfo).Parameters("AbstractCallCode").Value = AbstractSubmissionInfo.AbstractCallCode
				DirectCast(Schema.Item("TopicCode"), CodePropertyInfo).Parameters("SubmissionTypeCode").Value = AbstractSubmissionInfo.SubmissionTypeCode
				If AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo IsNot Nothing Then

					_ValidateTopicControlCode = AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ValidateTopicControlCodeString
					DirectCast(Schema.Item("TopicCode"), CodePropertyInfo).Parameters("ValidateControlCode").Value = _ValidateTopicControlCode
					DirectCast(Schema.Item("TopicCode"), CodePropertyInfo).Parameters("ValidationCode").Value = AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ValidationTopicCodeString
				End If
				' The list is refilled after the parameters change, so its choices match this
				' submission.
				TopicCode.FillList()
			End If

		End Sub

		Private Function GetPrimaryTopicCount(ByVal oProperty As String) As Integer
			Dim PrimaryTopics() As IBusinessObject = Container.FindAll(oProperty, True)
			If PrimaryTopics IsNot Nothing Then
				Return PrimaryTopics.Length
			End If
			Return 0
		End Function

		Private Sub ValidatePrimaryTopic(ByVal oProperty As String)

			' Only a flag set on a new object or just changed counts. Ticking primary on a second
			' topic gives a count of 2 and raises the question.
			Dim isDuplicate As Boolean = (CBool(GetPropertyValue(oProperty)) AndAlso (IsNewObjectFlag OrElse IsPropertyValueChanged(oProperty)) AndAlso GetPrimaryTopicCount(oProperty) > 1)

			' The first pass raises the issue. After the user responds, Yes clears every other
			' primary topic, any other answer clears this topic's flag, and the issue is then
			' removed.
			If isDuplicate Then
				If ValidationIssues.Contains(SubmissionAuthorIssue.GetKey(Me, oProperty)) = False Then
					SubmissionAuthorIssue.Assert(True, Me, oProperty)
				Else
					Dim i As CALNENIX.API.Core.Validation.IIssue = ValidationIssues.Item(SubmissionAuthorIssue.GetKey(Me, oProperty))
					If Not i Is Nothing AndAlso i.Responded Then
						If i.Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Yes Then
							UpdatePrimaryTopic(oProperty)
						Else
							SetPropertyValue(DirectCast(Schema(oProperty), CALNENIX.API.Core.PropertyInfo), False)
						End If
						ValidationIssues.Remove(i)
					End If
				End If
			Else
				SubmissionAuthorIssue.Assert(False, Me, oProperty)
			End If

		End Sub
		Private Sub UpdatePrimaryTopic(ByVal oProperty As String)

			' Every other primary topic in the container is cleared, which leaves this one as the
			' only primary.
			Dim existingPrimaryTopics() As IBusinessObject = Container.FindAll(oProperty, True)
			If existingPrimaryTopics IsNot Nothing AndAlso existingPrimaryTopics.Length > 1 Then
				Dim existingAuthor As CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic
				For Each existingTopic As IBusinessObject In existingPrimaryTopics
					existingAuthor = CType(existingTopic, CALNENIX.API.AbstractInfo.IAbstractSubmissionTopic)
					If existingAuthor IsNot Me Then
						CType(existingAuthor, IBusinessObject).SetPropertyValue(DirectCast(CType(existingAuthor, IBusinessObject).Schema(oProperty), CALNENIX.API.Core.PropertyInfo), False)
					End If
				Next
			End If

		End Sub
#End Region

	End Class
End Namespace
