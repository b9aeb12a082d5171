' Defines validation issue types for abstracts, reviewers, submissions and answers, all built on
' IssueBase with one shared pattern. Each has a constructor that sets severity, caption and
' message, a shared GetKey that builds a string key, and a shared Assert. Assert adds the issue to
' a ValidationIssues collection when its condition holds, and removes it by key when the condition
' does not hold. Callers therefore pass the current rule result on every validation run, so a
' corrected value clears its issue. Keys are the object Guid, the issue type's full name and an
' optional qualifier, joined by colons.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
#Region "Invalid Answer Active Flag"

    ''' <summary>
    ''' Raised when the caller's expression is true; the message says a question with a Heading
    ''' answer type should not be active.
    ''' </summary>
    <System.Serializable()>
    Public Class InvalidAnswerActiveFlagIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False,
       "If Answer Type is defined as Heading, Question should not marked active.")
        End Sub

        ''' <summary>
        ''' The third key slot is empty, matching the empty second argument given to MyBase.New. For
        ''' example, Guid G gives "G:&lt;full type name&gt;:", so each business object has one key
        ''' for this issue regardless of context.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAnswerActiveFlagIssue).FullName)
        End Function

        ''' <summary>
        ''' Adds without a Contains check, unlike the reviewer and date issues below. A False
        ''' expression removes by key, so the same call both raises and clears the issue.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New InvalidAnswerActiveFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

    End Class
#End Region
#Region "Invalid Reviewer Ensure customer is individual for Assign reviewer to Abstract"
    ''' <summary>
    ''' ReviewerType chooses the text. "Reviewer" gives the active individual customer rule, and
    ''' "Committee" gives the active committee rule and also replaces the caption.
    ''' </summary>
    <Serializable()>
    Public Class InvalidAbstractReviewerIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal ReviewerType As String)
            MyBase.New(BusinessObject, ReviewerType)
            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Reviewer Issue"
            ' Any ReviewerType other than these two cases keeps the default caption and sets no
            ' Message here, though it still produces its own key.
            Select Case ReviewerType
                Case "Reviewer"
                    Me.Message = "Abstract Reviewer must be an individual Active Customer."
                Case "Committee"
                    Me.Caption = "Inactive Committee Issue"
                    Me.Message = "Committee must be Active Committee."
            End Select
        End Sub

        ''' <summary>
        ''' ReviewerType is the third key part, so a "Reviewer" issue and a "Committee" issue can
        ''' exist together on one object. For example: "G:&lt;full type name&gt;:Reviewer" and
        ''' "G:&lt;full type name&gt;:Committee".
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal ReviewerType As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidAbstractReviewerIssue).FullName,
                ReviewerType)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal ReviewerType As String)
            ' The key is computed once and used for both the Contains guard and Remove. An issue
            ' already present is not added again, and Remove is only called when the key exists.
            Dim key = GetKey(BusinessObject, ReviewerType)
            If (Expression) Then
                If Not BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Add(New InvalidAbstractReviewerIssue(BusinessObject, ReviewerType))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub
    End Class
#End Region

#Region "Invalid Date Issue"
    ''' <summary>
    ''' Date-range error for reviewer records. Only "EndDate &lt; BeginDate" gets a message; other
    ''' DateIssueType values leave Message unset but still form a distinct key.
    ''' </summary>
    <Serializable()>
    Public Class InvalidReviewerDateIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal DateIssueType As String)
            MyBase.New(BusinessObject, DateIssueType)
            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Date Issue"
            Select Case DateIssueType
                Case "EndDate < BeginDate"
                    Me.Message = "End Date must be greater than or equal to Begin Date."
            End Select
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal DateIssueType As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidReviewerDateIssue).FullName,
                DateIssueType)
        End Function
        ''' <summary>
        ''' Uses the same guarded add and remove as the reviewer issue, keyed by DateIssueType, so
        ''' each kind of date problem is raised and cleared independently.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal DateIssueType As String)
            Dim key = GetKey(BusinessObject, DateIssueType)
            If (Expression) Then
                If Not BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Add(New InvalidReviewerDateIssue(BusinessObject, DateIssueType))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub
    End Class
#End Region

#Region "Reviewer Dates Overlap Issue"
    ''' <summary>
    ''' Overlap error attached to a collection rather than to one object. The base receives Nothing
    ''' as its business object and the fixed qualifier "Overlap".
    ''' </summary>
    <Serializable()>
    Public Class ReviewerDatesOverlapIssue
        Inherits IssueBase
        Public Sub New(ByVal BusinessObjectCollection As IBusinessObjectCollection)
            MyBase.New(Nothing, "Overlap", IssueSeverityEnum.Error, Nothing, False,
                       "If more than one record exists in AbstractReviewerTerm, BeginDate and EndDate of one of those records cannot overlap the BeginDate and EndDate range of another of those records.")
        End Sub
        ''' <summary>
        ''' The argument is unused. The Guid slot is empty, giving ":&lt;full type name&gt;:Overlap"
        ''' for every collection, so Remove looks up that same string in whatever collection Assert
        ''' received.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObjectCollection As IBusinessObjectCollection) As String
            Return String.Format(":{0}:{1}", GetType(ReviewerDatesOverlapIssue).FullName, "Overlap")
        End Function
        ''' <summary>
        ''' Both Add and Remove act on the collection's own ValidationIssues, not on any member
        ''' record.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As IBusinessObjectCollection)
            If (Expression) Then
                BusinessObjectCollection.ValidationIssues.Add(New ReviewerDatesOverlapIssue(BusinessObjectCollection))
            Else
                BusinessObjectCollection.ValidationIssues.Remove(GetKey(BusinessObjectCollection))
            End If
        End Sub
    End Class
#End Region
#Region "Ensure submission reviewer is individual for Assign reviewer to Submission"
    ''' <summary>
    ''' Error for a submission reviewer assignment. Type picks one of four messages, covering
    ''' assignment limits and author conflicts, and also forms the key, so each reason is tracked
    ''' separately.
    ''' </summary>
    <Serializable()>
    Public Class InvalidAbstractSubmissionReviewerIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Type As String)
            MyBase.New(BusinessObject, Type)
            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Invalid Submission Reviewer Issue"
            Select Case Type
                Case "MaxReviewerAssignment"
                    Me.Message = "Submission reviewer has reached maximum allow assignment"
                Case "MaxReviewerOpenAssignment"
                    Me.Message = "Submission reviewer has reached maximum allow open assignment"
                Case "AuthorCannotBeReviewer"
                    Me.Message = "The Selected Reviewer is listed as an Author for the Submission"
                Case "AuthorAlreadyAssignedToSubmission"
                    Me.Message = "The Selected Reviewer is already assigned to this submission"
            End Select
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal Type As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidAbstractSubmissionReviewerIssue).FullName, Type)
        End Function

        ''' <summary>
        ''' Takes IBusinessObject rather than BusinessObject, so any object exposing
        ''' ValidationIssues can carry this issue.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Type As String)
            Dim key As String = GetKey(BusinessObject, Type)
            If (Expression) Then
                If Not BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Add(New InvalidAbstractSubmissionReviewerIssue(BusinessObject, Type))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub
    End Class
#End Region
#Region "Annual Panel Does Not Allow Submit"
    ''' <summary>
    ''' Error whose message is supplied entirely by the caller, under a fixed caption.
    ''' </summary>
    <Serializable()>
    Public Class SubmissionNotAllowed
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal pMessage As String)
            MyBase.New(BusinessObject, pMessage)
            Me.Severity = IssueSeverityEnum.Error
            Me.ResponseRequired = False
            Me.Caption = "Submission Not Allowed"
            Me.Message = pMessage
        End Sub

        ''' <summary>
        ''' The whole message text is the key qualifier. Clearing therefore requires exactly the
        ''' text used to raise the issue, and different messages produce separate issues on the same
        ''' object.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal pMessage As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(SubmissionNotAllowed).FullName, pMessage)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal pMessage As String)
            Dim key As String = GetKey(BusinessObject, pMessage)
            If (Expression) Then
                If Not BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Add(New SubmissionNotAllowed(BusinessObject, pMessage))
                End If
            Else
                If BusinessObject.ValidationIssues.Contains(key) Then
                    BusinessObject.ValidationIssues.Remove(key)
                End If
            End If
        End Sub
    End Class
#End Region

#Region "Invalid Answer Question Text"
    ''' <summary>
    ''' Error whose message appends the question text to a fixed prompt.
    ''' </summary>
    <Serializable()>
    Public Class InvalidAnswerTextIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strQuestion As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False,
                       "Please enter a valid answer for: " & strQuestion)
        End Sub

        ''' <summary>
        ''' strQuestion is accepted but is not part of the key. Every InvalidAnswerTextIssue on one
        ''' object has the key "G:&lt;full type name&gt;:", so Remove clears it whatever question
        ''' text is passed.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal strQuestion As String) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAnswerTextIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject, ByVal strQuestion As String)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New InvalidAnswerTextIssue(BusinessObject, strQuestion))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, strQuestion))
            End If
        End Sub
    End Class
#End Region

#Region "Answer Required If AnswerType Is Not Nothing And IsRequire = True"


    ''' <summary>
    ''' Required-answer error; the message names the question, but the key does not.
    ''' </summary>
    <Serializable()>
    Public Class AnswerRequiredIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strQuestionText As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False,
                       "Please enter an answer for: " & strQuestionText)
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AnswerRequiredIssue).FullName)
        End Function

        ''' <summary>
        ''' The False branch removes by object key alone, so the question text matters only when the
        ''' issue is raised.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strQuestionText As String)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New AnswerRequiredIssue(BusinessObject, strQuestionText))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

#Region "Invalid Answered Question Flag"
    ''' <summary>
    ''' Error for an answer given to an inactive question or to a Heading, per the message.
    ''' </summary>
    <Serializable()>
    Public Class QuestionShouldNotAnsweredIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False,
       "If Question is not Active or Answer Type is Heading, Question should not answered.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(QuestionShouldNotAnsweredIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New QuestionShouldNotAnsweredIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

#Region "Invalid Answer if QuestionUseAuthorDisclosureFlag Is False"
    ''' <summary>
    ''' Error for an answer submitted when the submission type has no questions set up, per the
    ''' message.
    ''' </summary>
    <Serializable()>
    Public Class UseAuthorDisclosureQuestionFlagIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False,
       "Questions are not setup for this Abstract Call Submission Type, Answer should not submitted.")
        End Sub

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(UseAuthorDisclosureQuestionFlagIssue).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As BusinessObject)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New UseAuthorDisclosureQuestionFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
#End Region

#Region "AnswerText length issue"


    ''' <summary>
    ''' Error for answer text over the character limit. The message names the question, and the key
    ''' is per object only.
    ''' </summary>
    <Serializable()>
    Public Class AnswerTextLengthIssue
        Inherits IssueBase

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal strQuestionText As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False,
                       "Answer text length is more than allowed character limit for: " & strQuestionText)
        End Sub
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AnswerTextLengthIssue).FullName)
        End Function
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal strQuestionText As String)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New AnswerTextLengthIssue(BusinessObject, strQuestionText))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class

#End Region

#Region "Delete Question,  Panel Questions and Panel Submission flag issues"

    ''' <summary>
    ''' Information severity, unlike the Error issues above. PropertyName serves as both the base
    ''' property argument and the key qualifier, so one object can hold one such issue per property.
    ''' </summary>
    <System.Serializable()>
    Public Class DeleteAbstractObjectIssue
        Inherits IssueBase


        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal ErrorMessage As String)
            MyBase.New(BusinessObject, PropertyName, IssueSeverityEnum.Information, Nothing, False, ErrorMessage)
        End Sub


        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(DeleteAbstractObjectIssue).FullName, PropertyName)
        End Function


        ''' <summary>
        ''' Removal uses PropertyName only, so the ErrorMessage passed on a False call need not
        ''' match the text that was raised.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal PropertyName As String, ByVal ErrorMessage As String)
            If (Expression) Then
                BusinessObject.ValidationIssues.Add(New DeleteAbstractObjectIssue(BusinessObject, PropertyName, ErrorMessage))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class

#End Region

End Namespace
