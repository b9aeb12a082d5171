' Each new author disclosure control gets a question sequence one past the highest in its
' container, and validation ties required fields to the answer type. SetDefaults calls
' GetNextQuestionSequence, which reads the container's list sorted descending. Validate runs the
' base checks first and then raises an issue each time the condition it passes evaluates to true.
Imports System.ComponentModel
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Namespace AbstractInfo
	<Serializable>
	Public Class AbstractCallSubmissionTypeAuthorDisclosureControl
		Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeAuthorDisclosureControl

		Public Sub New()
			MyBase.New()
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            ' This runs after the base defaults so it is not overwritten. It relies on Container
            ' already holding the sibling controls.
            QuestionSequence = GetNextQuestionSequence()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The condition is true only when the answer type is YES_NO or DROP_DOWN and the
            ' default answer code is missing. Any other type, such as TEXT or HEADING, never flags
            ' it.
            RequiredPropertyIssue.Assert(Not ((Not String.Equals(AnswerTypeCode.Code, "YES_NO") AndAlso Not String.Equals(AnswerTypeCode.Code, "DROP_DOWN")) OrElse DefaultAuthorDisclosureAnswerCode IsNot Nothing), Me, "DefaultAuthorDisclosureAnswerCode")
            RequiredPropertyIssue.Assert(Not ((Not String.Equals(AnswerTypeCode.Code, "YES_NO") AndAlso Not String.Equals(AnswerTypeCode.Code, "DROP_DOWN")) OrElse AuthorDisclosureAnswerCode IsNot Nothing), Me, "AuthorDisclosureAnswerCode")
            ' A HEADING row never needs a relationship code. Every other answer type must have
            ' one.
            RequiredPropertyIssue.Assert(Not (String.Equals(AnswerTypeCode.Code, "HEADING") OrElse DisclosureRelationshipCode IsNot Nothing), Me, "DisclosureRelationshipCode")
            ' A HEADING cannot be marked as answer-required. The issue fires when both are true.
            InvalidAnswerRequiredFlagIssue.Assert(String.Equals(AnswerTypeCode.Code, "HEADING") AndAlso AnswerRequiredFlag, Me)
        End Sub

        ''' <summary>
        ''' Returns the top sequence plus one only when the container has more than one item and the
        ''' top item is another object. Example: sequences 5, 2 and this object's 0 give 6. A
        ''' single-item list, or one where this object is already highest, gives 1.
        ''' </summary>
        Private Function GetNextQuestionSequence() As Integer
            Dim objAbstractCallSubmissionTypeAuthorDisclosureControls As List(Of IBusinessObject) = Container.GetSortedList("QuestionSequence", ListSortDirection.Descending)
            If objAbstractCallSubmissionTypeAuthorDisclosureControls IsNot Nothing AndAlso objAbstractCallSubmissionTypeAuthorDisclosureControls.Count > 1 AndAlso Not (Utilities.StringsEqual(objAbstractCallSubmissionTypeAuthorDisclosureControls(0).UniqueKey, UniqueKey)) Then
                Return CType(objAbstractCallSubmissionTypeAuthorDisclosureControls(0), IAbstractCallSubmissionTypeAuthorDisclosureControl).QuestionSequence + 1
            Else
                Return 1
            End If
        End Function

    End Class
End Namespace
