' A disclosure question control keeps its answer fields required or read-only in step with its
' coded-answer flag and with whether any submission disclosure already uses it. OnFillComplete
' calls SetReadOnlyFields, which queries ABS_SUBMISSION_DISCLOSURE once and caches the result in
' _IsAbstractSubmissionDisclosureExist. The CodedAnswerFlag and DisclosureAnswerCode setters then
' reuse that cached value to recompute whether the rejection subcode is read-only. SetDefaults
' assigns the next question sequence from the container. Validate clears the answer codes when the
' flag is switched off, then checks the required fields by answer type.
Imports System.ComponentModel
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Namespace AbstractInfo
	<Serializable>
	Public Class AbstractCallSubmissionTypeDisclosureQuestionControl
		Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeDisclosureQuestionControl

		''' <summary>
		''' Cached by SetReadOnlyFields. It stays False until a fill completes, so objects that are
		''' built new or never filled treat the question as unused.
		''' </summary>
		Private _IsAbstractSubmissionDisclosureExist As Boolean = False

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

        Public Overrides Property CodedAnswerFlag() As Boolean
            Get
                Return MyBase.CodedAnswerFlag
            End Get
            Set(value As Boolean)
                MyBase.CodedAnswerFlag = value
                ' The answer code is required exactly when the answer is coded.
                MyBase.Required("DisclosureAnswerCode") = MyBase.CodedAnswerFlag
                ' The rejection subcode is editable only when the answer is coded, an answer code
                ' is set, and no submission disclosure uses this question. Clearing any one of
                ' these locks it.
                MyBase.ReadOnly("RejectionDisclosureAnswerSubcode") = Not (MyBase.CodedAnswerFlag AndAlso DisclosureAnswerCodeString.Length > 0 AndAlso Not (_IsAbstractSubmissionDisclosureExist))
            End Set
        End Property

        Public Overrides Property DisclosureAnswerCode() As Core.ICode
            Get
                Return MyBase.DisclosureAnswerCode
            End Get
            Set(value As Core.ICode)
                MyBase.DisclosureAnswerCode = value
                ' Recomputed here because the editable state depends on DisclosureAnswerCodeString
                ' being non-empty.
                MyBase.ReadOnly("RejectionDisclosureAnswerSubcode") = Not (MyBase.CodedAnswerFlag AndAlso DisclosureAnswerCodeString.Length > 0 AndAlso Not (_IsAbstractSubmissionDisclosureExist))
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            MyBase.Required("DisclosureAnswerCode") = MyBase.CodedAnswerFlag
            ' This omits the usage check. The cached flag is not yet loaded at row build, and
            ' OnFillComplete recomputes with it.
            MyBase.ReadOnly("RejectionDisclosureAnswerSubcode") = Not (MyBase.CodedAnswerFlag AndAlso DisclosureAnswerCodeString.Length > 0)
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            QuestionSequence = GetNextQuestionSequence()
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Change notifications are off while the base fill and the read-only settings run, and
            ' they are turned back on afterwards.
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetReadOnlyFields()
            DisableNotifyPropertyChange = False
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' This applies only to saved records whose coded flag changed and is now off. The
            ' stale answer code and rejection subcode are replaced with the objects their code
            ' lists return for the blank key.
            If Not IsNewObjectFlag AndAlso IsPropertyValueChanged("CodedAnswerFlag") AndAlso Not CodedAnswerFlag Then
                DisclosureAnswerCode = DisclosureAnswerCode.List("").ToCodeObject()
                RejectionDisclosureAnswerSubcode = RejectionDisclosureAnswerSubcode.List("").ToCodeObject()
            End If
            ' The condition is true only for YES_NO or DROP_DOWN questions with no answer code.
            ' The next two lines apply the same rule to the default and rejection codes.
            RequiredPropertyIssue.Assert(Not ((Not String.Equals(AnswerTypeCode.Code, "YES_NO") AndAlso Not String.Equals(AnswerTypeCode.Code, "DROP_DOWN")) OrElse DisclosureAnswerCode IsNot Nothing), Me, "DisclosureAnswerCode")
            RequiredPropertyIssue.Assert(Not ((Not String.Equals(AnswerTypeCode.Code, "YES_NO") AndAlso Not String.Equals(AnswerTypeCode.Code, "DROP_DOWN")) OrElse DefaultSubmissionDisclosureAnswerCode IsNot Nothing), Me, "DefaultSubmissionDisclosureAnswerCode")
            RequiredPropertyIssue.Assert(Not ((Not String.Equals(AnswerTypeCode.Code, "YES_NO") AndAlso Not String.Equals(AnswerTypeCode.Code, "DROP_DOWN")) OrElse RejectionDisclosureAnswerSubcode IsNot Nothing), Me, "RejectionDisclosureAnswerSubcode")
            ' Every answer type except HEADING must have a question code.
            RequiredPropertyIssue.Assert(Not (String.Equals(AnswerTypeCode.Code, "HEADING") OrElse DisclosureQuestionCode IsNot Nothing), Me, "DisclosureQuestionCode")
            InvalidAnswerRequiredFlagIssue.Assert(String.Equals(AnswerTypeCode.Code, "HEADING") AndAlso AnswerRequiredFlag, Me)
        End Sub

        ''' <summary>
        ''' Once any submission disclosure references this control, the question, the coded flag and
        ''' the answer code are locked.
        ''' </summary>
        Private Sub SetReadOnlyFields()
            _IsAbstractSubmissionDisclosureExist = IsAbstractSubmissionDisclosureExist()
            MyBase.ReadOnly("DisclosureQuestionCode") = _IsAbstractSubmissionDisclosureExist
            MyBase.ReadOnly("CodedAnswerFlag") = _IsAbstractSubmissionDisclosureExist
            MyBase.ReadOnly("DisclosureAnswerCode") = _IsAbstractSubmissionDisclosureExist
            MyBase.Required("DisclosureAnswerCode") = MyBase.CodedAnswerFlag
            MyBase.ReadOnly("RejectionDisclosureAnswerSubcode") = Not (MyBase.CodedAnswerFlag AndAlso DisclosureAnswerCodeString.Length > 0 AndAlso Not (_IsAbstractSubmissionDisclosureExist))
        End Sub

        ''' <summary>
        ''' Looks for any ABS_SUBMISSION_DISCLOSURE row whose
        ''' ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL_ID matches this control's id.
        ''' </summary>
        Private Function IsAbstractSubmissionDisclosureExist() As Boolean
            Dim ChildWhereClauseRecord As New Hashtable
            ChildWhereClauseRecord.Add("ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL_ID", AbstractCallSubmissionTypeDisclosureQuestionControlId)
            Return AbstractCommon.IsRecordExists("ABS_SUBMISSION_DISCLOSURE", ChildWhereClauseRecord, Nothing)
        End Function

        ''' <summary>
        ''' Same rule as elsewhere: more than one item with another object on top gives top plus
        ''' one, otherwise 1. Example: 4 and 0 give 5.
        ''' </summary>
        Private Function GetNextQuestionSequence() As Integer
            Dim objAbstractCallSubmissionTypeDisclosureQuestionControls As List(Of IBusinessObject) = Container.GetSortedList("QuestionSequence", ListSortDirection.Descending)
            If objAbstractCallSubmissionTypeDisclosureQuestionControls IsNot Nothing AndAlso objAbstractCallSubmissionTypeDisclosureQuestionControls.Count > 1 AndAlso Not (Utilities.StringsEqual(objAbstractCallSubmissionTypeDisclosureQuestionControls(0).UniqueKey, UniqueKey)) Then
                Return CType(objAbstractCallSubmissionTypeDisclosureQuestionControls(0), IAbstractCallSubmissionTypeDisclosureQuestionControl).QuestionSequence + 1
            Else
                Return 1
            End If
        End Function
    End Class
End Namespace
