' Defines the validation issues raised against abstract submissions, reviewers, review boards,
' submission files and disclosure setup, each as an IssueBase subclass (one a YesNoIssue) carrying
' a caption, severity and message. Every class pairs a shared GetKey, which builds a
' colon-separated string from the object's Guid, the class's full type name and an optional
' subtype, with a shared Assert. Assert adds the issue to the target's ValidationIssues when
' Expression is True and removes the entry under GetKey's string when it is False. Most
' subtype-taking classes pick their message with a Select Case on that string and check Contains
' before adding or removing. The collection-level issues and PrimaryAuthorExistIssue build keys
' with no Guid.
Imports CALNENIX.API.Core.Validation

Namespace AbstractInfo
#Region "Abstract Submission"
''' <summary>
''' Date-ordering issue. DateIssueType is both the key's third segment and the Select Case selector,
''' so the caller's string must match one of the three cases exactly for this constructor to set a
''' message.
''' </summary>
<Serializable()>
Public Class InvalidSubmissionDateIssue
    Inherits IssueBase

    ''' <summary>
    ''' Calls the two-argument base constructor, then sets Severity, ResponseRequired and Caption
    ''' through MyBase before choosing the message.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal DateIssueType As String)
        MyBase.New(BusinessObject, DateIssueType)
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        MyBase.Caption = "Invalid Date Issue"

        ' The match is by whole string, spaces and comparison operators included. A string that
        ' matches no Case leaves Message as the base constructor set it.
        Select Case DateIssueType
            Case "SubmissionDate > SubmissionTypeStartDate"
                MyBase.Message = "Submission Date must be less than or equal to Submission Type WebSubmittal Start Date."

            Case "ReviewReceivedDate < AssignmentDate"
                MyBase.Message = "ReviewReceived Date must be greater than or equal to Submission Reviewer Assignment Date."
            Case "EndDate < BeginDate"
                MyBase.Message = "End Date must be greater than or equal to Begin Date."
        End Select

    End Sub

    ''' <summary>
    ''' Worked example: for Guid g and DateIssueType "EndDate &lt; BeginDate" the key is "g:" + this
    ''' class's full type name + ":EndDate &lt; BeginDate". The type-name segment keeps it apart
    ''' from other classes' issues that share the same Guid and subtype text.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal DateIssueType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidSubmissionDateIssue).FullName, DateIssueType)
    End Function


    ''' <summary>
    ''' Expression True raises the issue and False clears it. Contains is tested first both ways, so
    ''' repeated True passes leave a single entry and a False pass on an object that never had the
    ''' issue does nothing. The parameter is the concrete BusinessObject, while GetKey and the
    ''' constructor take IBusinessObject.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal DateIssueType As String)
        ' The key is computed once and reused for Contains, the Add decision and Remove, so lookup
        ' and removal always use the same string.
        Dim Key As String = GetKey(BusinessObject, DateIssueType)

        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New InvalidSubmissionDateIssue(BusinessObject, DateIssueType))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Single-key issue. GetKey takes no subtype, so every raise and clear for one object uses the same
''' key.
''' </summary>
<Serializable()>
Public Class InvalidSubscriptionIssue
    Inherits IssueBase


    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        ' Uses the six-argument base constructor with an empty subtype string and a fixed message.
        ' No Caption is assigned here, unlike the Select-based classes.
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, "Invalid Subscription Issue selected.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' The trailing colon stands for the empty subtype. For example, Guid g gives "g:" + full
        ' type name + ":".
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidSubscriptionIssue).FullName)
    End Function
    ''' <summary>
    ''' Unlike the keyed Asserts above, Add runs without a Contains check, so a repeated True pass
    ''' depends on how ValidationIssues treats an existing entry. Remove likewise runs whether or
    ''' not the issue is present.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidSubscriptionIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidSubscriptionIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Reviewer-type issue for submission reviewers, keyed per ReviewerType. The subtypes "Reviewer"
''' and "ReviewBoardMember" each get their own key and message, so both can stand on one object at
''' once.
''' </summary>
<Serializable()>
Public Class InvalidSubmissionReviewerIssue
    Inherits IssueBase
    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, ReviewerType As String)
        MyBase.New(BusinessObject, ReviewerType)
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        MyBase.Caption = "Invalid Submission Reviewer Issue"

        Select Case ReviewerType
            Case "Reviewer"
                MyBase.Message = "Submission Reviewers must be either valid Abstract Reviewer."

            Case "ReviewBoardMember"
                MyBase.Message = "Submission Reviewers must be either valid Abstract Reviewer Board Member."

        End Select
    End Sub
    Public Shared Function GetKey(BusinessObject As CALNENIX.API.Core.IBusinessObject, ReviewerType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidSubmissionReviewerIssue).FullName, ReviewerType)
    End Function
    ''' <summary>
    ''' Same Contains-guarded add and remove as InvalidSubmissionDateIssue.Assert, with ReviewerType
    ''' as the third key segment.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal ReviewerType As String)
        Dim Key As String = GetKey(BusinessObject, ReviewerType)
        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New InvalidSubmissionReviewerIssue(BusinessObject, ReviewerType))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Collection-level issue. The constructor receives the collection but hands Nothing to the base as
''' the business object, so the issue carries no row of its own.
''' </summary>
<Serializable()>
Public Class MultipleLeadReviewerIssue
    Inherits IssueBase
    Public Sub New(BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
        ' The subtype "LeadReviewer" is fixed here and repeated in GetKey. Both literals have to
        ' change together.
        MyBase.New(Nothing, "LeadReviewer", IssueSeverityEnum.Error, Nothing, False, "Only one Lead Reviewer should be exist for submission.")
    End Sub
    ''' <summary>
    ''' The argument is not used, and the key has no Guid segment: it is always ":" + full type name
    ''' + ":LeadReviewer". Because the key is constant, a False Assert removes this issue from the
    ''' given collection however it was raised.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection) As String
        Return String.Format(":{0}:{1}", GetType(MultipleLeadReviewerIssue).FullName, "LeadReviewer")
    End Function
    ''' <summary>
    ''' Add and Remove go to the collection's own ValidationIssues, so each collection keeps a
    ''' separate entry even though the key string is the same for all of them.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
        If Expression Then
            BusinessObjectCollection.ValidationIssues.Add(New MultipleLeadReviewerIssue(BusinessObjectCollection))
        Else
            BusinessObjectCollection.ValidationIssues.Remove(MultipleLeadReviewerIssue.GetKey(BusinessObjectCollection))
        End If
    End Sub
End Class

''' <summary>
''' Review-board-member issue with six subtypes. Four subtype strings also appear in
''' InvalidReviewerIssue ("Customer", "Committee", "AbstractReviewer", "CommitteeMember"). The full
''' type name in each key keeps the two classes' issues apart, so raising or clearing one never
''' touches the other.
''' </summary>
<Serializable()>
Public Class InvalidReviewBoardMemberIssue
    Inherits IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, ReviewerType As String)
        MyBase.New(BusinessObject, ReviewerType)
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        MyBase.Caption = "Invalid Review Board Member Issue"

        ' "BoardMember" states the rule covering all three allowed sources. "AbstractReviewer",
        ' "CommitteeMember" and "AbstractCallSubmissionTypeReviewer" each state the condition for
        ' one source, so a caller can raise the general and the specific issue separately.
        Select Case ReviewerType
            Case "Customer"
                MyBase.Message = "Selected Review Board Member must be Active Customer."
            Case "Committee"
                MyBase.Message = "Selected Committee must be Active Committee."
            Case "BoardMember"
                MyBase.Message = "Review Board Member must be either Abstract Reviewer or Committee Member or Abstract Call Submission Type Reviewer."
            Case "AbstractReviewer"
                MyBase.Message = "When Review Board Member selected from Abstract Reviewer, Abstract Reviewer must be Active Customer and Reviewer term should not be expired."
            Case "CommitteeMember"
                MyBase.Message = "When Review Board Member selected from Committee Member, Committee Member should not be expired and must be Active Participator."
            Case "AbstractCallSubmissionTypeReviewer"
                MyBase.Message = "When Review Board Member selected from Abstract Call Submission Type Reviewer, Abstract Call Submission Type Reviewer must be Active Customer and Reviewer term should not be expired."
        End Select
    End Sub

    Public Shared Function GetKey(BusinessObject As CALNENIX.API.Core.IBusinessObject, ReviewerType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidReviewBoardMemberIssue).FullName, ReviewerType)
    End Function

    ''' <summary>
    ''' Contains-guarded like the other keyed Asserts. For example, Asserting True with "Customer"
    ''' and then False with "Committee" leaves the "Customer" issue in place, because the keys
    ''' differ.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal ReviewerType As String)
        Dim Key As String = GetKey(BusinessObject, ReviewerType)
        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New InvalidReviewBoardMemberIssue(BusinessObject, ReviewerType))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Built like MultipleLeadReviewerIssue, with the fixed subtype "Chair" and a Nothing base object.
''' </summary>
<Serializable()>
Public Class MultipleReviewerBoardChairPersonIssue
    Inherits IssueBase
    Public Sub New(BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Nothing, "Chair", IssueSeverityEnum.Error, Nothing, False, "Only one chair person should be exist for Review Board.")
    End Sub
    ''' <summary>
    ''' Constant key ":" + full type name + ":Chair". The argument is ignored, as in
    ''' MultipleLeadReviewerIssue.GetKey.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection) As String
        Return String.Format(":{0}:{1}", GetType(MultipleReviewerBoardChairPersonIssue).FullName, "Chair")
    End Function
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObjectCollection As CALNENIX.API.Core.IBusinessObjectCollection)
        If Expression Then
            BusinessObjectCollection.ValidationIssues.Add(New MultipleReviewerBoardChairPersonIssue(BusinessObjectCollection))
        Else
            BusinessObjectCollection.ValidationIssues.Remove(MultipleReviewerBoardChairPersonIssue.GetKey(BusinessObjectCollection))
        End If
    End Sub
End Class

''' <summary>
''' Reviewer issue with six subtypes. "Reviewer" states the overall rule over three sources, and
''' "AbstractReviewer", "CommitteeMember" and "Staff" each hold the condition for one of them.
''' </summary>
<Serializable()>
Public Class InvalidReviewerIssue
    Inherits IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, ReviewerType As String)
        MyBase.New(BusinessObject, ReviewerType)
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        MyBase.Caption = "Invalid Reviewer Issue"

        ' Unmatched subtype strings leave Message unset by this constructor, while Caption and
        ' Severity are still assigned.
        Select Case ReviewerType
            Case "Customer"
                MyBase.Message = "Selected reviewer must be active customer."
            Case "Committee"
                MyBase.Message = "Selected committee must be active committee."
            Case "Reviewer"
                MyBase.Message = "Reviewers must be either Abstract reviewer or committee member or staff member."
            Case "AbstractReviewer"
                MyBase.Message = "When reviewer selected from Abstract reviewer, Abstract reviewer must be active customer and reviewer term date & approved for code are valid."
            Case "CommitteeMember"
                MyBase.Message = "When reviewer selected from committee member, committee member should not be expired and must be active participator."
            Case "Staff"
                MyBase.Message = "When reviewer selected from staff, reviewer should be active staff member."
        End Select
    End Sub

    Public Shared Function GetKey(BusinessObject As CALNENIX.API.Core.IBusinessObject, ReviewerType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidReviewerIssue).FullName, ReviewerType)
    End Function

    ''' <summary>
    ''' Keyed, Contains-guarded add and remove. ReviewerType becomes the key's last segment, so each
    ''' subtype is raised and cleared independently.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal ReviewerType As String)
        Dim Key As String = GetKey(BusinessObject, ReviewerType)
        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New InvalidReviewerIssue(BusinessObject, ReviewerType))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Single-key issue built with the six-argument base constructor and a fixed message. Its Assert
''' takes the concrete BusinessObject, unlike InvalidSubscriptionIssue's.
''' </summary>
<Serializable()>
Public Class InvalidStaffCustomerIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, "Selected customer must be Active staff person.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidStaffCustomerIssue).FullName)
    End Function

    ''' <summary>
    ''' No Contains check on either branch. The key ends in "FullTypeName:" with no subtype.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidStaffCustomerIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidStaffCustomerIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class

#End Region
''' <summary>
''' The message comes from the caller, but the key holds no trace of it. Two raises with different
''' messages share one key, and a single False Assert clears whichever is stored.
''' </summary>
<Serializable()>
Public Class InvalidParticipationStatusIssue
    Inherits IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject, Message As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, Message)
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidParticipationStatusIssue).FullName)
    End Function

    ''' <summary>
    ''' Message is used only when Expression is True. On False it is ignored and the removal goes by
    ''' Guid and type name alone.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, Message As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidParticipationStatusIssue(BusinessObject, Message))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidParticipationStatusIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' The only issue in this file given IssueSeverityEnum.Warning rather than Error.
''' </summary>
<Serializable()>
Public Class SetupInCompleteIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, "Setup for AbstractCall SubmissionType is not Completed.")
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SetupInCompleteIssue).FullName)
    End Function

    ''' <summary>
    ''' Accepts the IBusinessObject interface, so any implementer exposing ValidationIssues can be
    ''' passed.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New SetupInCompleteIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(SetupInCompleteIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
''' <summary>
''' Submission-limit and related issues, keyed per Type. Each limit ("MaxSubmissions",
''' "MaxSubmissionsPerAuthor", "MaxFinalistSubmissions", "MaxAcceptedSubmissions") is raised and
''' cleared on its own.
''' </summary>
<Serializable()>
Public Class InvalidAbstractSubmissionIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Type As String)
        MyBase.New(BusinessObject, Type)
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        MyBase.Caption = "Invalid Submission Issue"

        Select Case Type
            Case "AcceptedAsSubmissionTypeCode"
                MyBase.Message = "AbstractCall SubmissionType record must be exist if the submission is being accepted for a different type of presentation."
            Case "MaxSubmissions"
                MyBase.Message = "Total Abstract Submissions can not be greater than defined Maximum Submissions for AbstractCall SubmissionType."
            Case "MaxSubmissionsPerAuthor"
                MyBase.Message = "Total Abstract Submissions can not be greater than defined Default Maximum Submissions per Author for AbstractCall SubmissionType."
            Case "MaxFinalistSubmissions"
                MyBase.Message = "Total Abstract Submissions can not be greater than defined Maximum Finalist Submissions for AbstractCall SubmissionType."
            Case "MaxAcceptedSubmissions"
                MyBase.Message = "Total Abstract Submissions can not be greater than defined Maximum Accepted Submissions for AbstractCall SubmissionType."
            Case "MinNumberOfRequiredReviewers"
                MyBase.Message = "MinNumberOfRequiredReviewers can not be less than diffrent SubmissionReviewer having AssignmentStatus as 'ACCEPTED' or 'COMPLETED'."
        End Select

    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Type As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidAbstractSubmissionIssue).FullName, Type)
    End Function

    ''' <summary>
    ''' The only Contains-guarded Assert in this file that takes the IBusinessObject interface
    ''' instead of the concrete BusinessObject.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Type As String)
        Dim Key As String = GetKey(BusinessObject, Type)
        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New InvalidAbstractSubmissionIssue(BusinessObject, Type))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub
End Class

''' <summary>
''' The caller supplies the message text, as with InvalidParticipationStatusIssue. The key leaves it
''' out, so an object holds one upload-error entry under one key whatever the text.
''' </summary>
<Serializable()>
Public Class ErrorUploadingRelatedDocumentIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal ErrorMessage As String)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, ErrorMessage)
    End Sub

    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ErrorUploadingRelatedDocumentIssue).FullName)
    End Function

    ''' <summary>
    ''' Parameter order differs from every other Assert here: BusinessObject comes first and
    ''' Expression second. Swapping them in a call will not compile because the types differ.
    ''' </summary>
    Public Shared Sub Assert(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Expression As Boolean, ByVal ErrorMessage As String)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New ErrorUploadingRelatedDocumentIssue(BusinessObject, ErrorMessage))
        Else
            BusinessObject.ValidationIssues.Remove(ErrorUploadingRelatedDocumentIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' File issues keyed per IssueType, so "FileSize" and "FileType" can stand together on one file
''' object.
''' </summary>
<Serializable()>
Public Class InvalidSubmissionFileIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal IssueType As String)
        MyBase.New(BusinessObject, IssueType)
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.ResponseRequired = False
        MyBase.Caption = "Invalid Submission File Issue"

        Select Case IssueType
            Case "FileSize"
                MyBase.Message = "File Size must be less than defined Max Fize Size for AbstractCall SubmissionType."
            Case "FileType"
                MyBase.Message = "Selected File Type Code must be defined in Submission File Type Control."
        End Select

    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal IssueType As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidSubmissionFileIssue).FullName, IssueType)
    End Function
    ''' <summary>
    ''' Contains-guarded add and remove on the concrete BusinessObject, with IssueType as the key's
    ''' last segment.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal IssueType As String)
        Dim Key As String = GetKey(BusinessObject, IssueType)
        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New InvalidSubmissionFileIssue(BusinessObject, IssueType))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If
    End Sub

End Class

''' <summary>
''' Property-level issue. PropertyName is the key's last segment, so one object can carry several of
''' these at once, one per failing property.
''' </summary>
<Serializable()>
Public Class RequiredPropertyIssue
    Inherits Core.Validation.IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
        MyBase.New(BusinessObject, PropertyName)
        ' ResponseRequired is not assigned here, unlike the other Select-based constructors, so it
        ' keeps whatever the two-argument base constructor gives it.
        MyBase.Severity = IssueSeverityEnum.Error
        MyBase.Caption = "Required Property Issue"

        ' Each Case names a property. A name not listed still yields a keyed issue with the
        ' caption and severity set, but this constructor sets no message for it.
        Select Case PropertyName
            Case "PrimaryTopicCode"
                MyBase.Message = "Primary Topic Code must be exists for Submission."
            Case "ExternalStatusCode"
                MyBase.Message = "ExternalStatusCode is Required Property."
            Case "AbstractCallSubmissionTypeDisclosureQuestionControlId"
                MyBase.Message = "Abstract call submission type DisclosureQuestionControlId is not valid."
            Case "AbstractCallSubmissionTypeAuthorDisclosureControlId"
                MyBase.Message = "Abstract call submission type AuthorDisclosureControlId is not valid."
            Case "CustomerDisclosureId"
                MyBase.Message = "CustomerDisclosure information for Submission Author is not valid."
            Case "RelatedCustomer"
                MyBase.Message = "RelatedCustomer is not valid customer."
            Case "AbstractCallSubmissionTypeScoringControlId"
                MyBase.Message = "Abstract call submission type ScoringControlId is not valid."
            Case "AbstractCallSubmissionTypeTextBlockControlId"
                MyBase.Message = "Abstract call submission type TextBlockControlId is not valid."
            Case "AbstractCallSubmissionTypeReviewBoardId"
                MyBase.Message = "If review type is defined as REVIEW_BOARD, Abstract call submission type ReviewBoardId should be valid."
            Case "AbstractCallSubmissionTypeReviewerId"
                MyBase.Message = "If review type is defined as REVIEWER, Abstract call submission type ReviewerId should be valid."
            Case "DisclosureRelationshipCode"
                MyBase.Message = "If answer type is not defined as Heading, Disclosure Relationship is not valid."
            ' Several property names share one message. Since the key still uses the exact
            ' PropertyName, "ScoringAnswerCode" and "DisclosureAnswerCode" raise two separate
            ' issues with identical text.
            Case "AuthorDisclosureAnswerCode", "ScoringAnswerCode", "DisclosureAnswerCode", "TextBlockAnswerCode"
                MyBase.Message = "If answer type is not defined as Heading, Answer Validation Code is not valid."
            Case "DefaultAuthorDisclosureAnswerCode", "DefaultSubmissionDisclosureAnswerCode", "DefaultTextBlockAnswerCode"
                MyBase.Message = "If answer type is not defined as Heading, Default Answer is not valid."
            Case "ScoringCriterionCode"
                MyBase.Message = "If answer type is not defined as Heading, Submitting Criterion Code is not valid."
            Case "DisclosureQuestionCode"
                MyBase.Message = "If answer type is not defined as Heading, Disclosure Question Code is not valid."
            Case "RejectionDisclosureAnswerSubcode"
                MyBase.Message = "If answer type is not defined as Heading, Reject Answer is not valid."

        End Select
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(RequiredPropertyIssue).FullName, PropertyName)
    End Function
    ''' <summary>
    ''' Qualifies GetKey with the class name, but otherwise follows the same Contains-guarded
    ''' pattern as the other keyed Asserts.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject, ByVal PropertyName As String)
        Dim Key As String = RequiredPropertyIssue.GetKey(BusinessObject, PropertyName)
        If Expression Then
            If Not BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Add(New RequiredPropertyIssue(BusinessObject, PropertyName))
            End If
        Else
            If BusinessObject.ValidationIssues.Contains(Key) Then
                BusinessObject.ValidationIssues.Remove(Key)
            End If
        End If

    End Sub
End Class

''' <summary>
''' Built like the collection-level issues. The object is passed in, but the base receives Nothing
''' and GetKey ignores the object.
''' </summary>
<Serializable()>
Public Class PrimaryAuthorExistIssue
    Inherits IssueBase

    Public Sub New(BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Nothing, "PrimaryAuthor", IssueSeverityEnum.Error, Nothing, False, "Primary Author must exist for submission.")
    End Sub
    ''' <summary>
    ''' Constant key ":" + full type name + ":PrimaryAuthor", the same for every object.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format(":{0}:{1}", GetType(PrimaryAuthorExistIssue).FullName, "PrimaryAuthor")
    End Function
    ''' <summary>
    ''' Add and Remove act on the passed object's own ValidationIssues, so the constant key only
    ''' needs to be unique within that one list.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New PrimaryAuthorExistIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
        End If
    End Sub

End Class

<Serializable()>
Partial Public Class SubmissionAuthorIssue
    Inherits Core.Validation.YesNoIssue

    ''' <summary>
    ''' Type, the flag property, is the additional key, so each flag has its own question. Yes moves
    ''' the flag to this row and clears it on the others; No clears it here.
    ''' </summary>
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Type As String)
        ' The two-argument YesNoIssue constructor takes Type as the subtype, matching the third
        ' segment GetKey builds.
        MyBase.New(BusinessObject, Type)
        ' Set after the base constructor has run, so it replaces any message assigned there. For
        ' example, a Type of "X" reads "X is already set on another row. Set it on this row and
        ' clear it on the others?".
        Message = String.Format("{0} is already set on another row. Set it on this row and clear it on the others?", Type)
    End Sub

    ''' <summary>
    ''' Worked example: Guid g with Type "X" gives "g:" + full type name + ":X", so each flag
    ''' property gets its own question on the same row.
    ''' </summary>
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Type As String) As String
        Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(SubmissionAuthorIssue).FullName, Type)
    End Function

    ''' <summary>
    ''' Adds without a Contains check, like the single-key Asserts. Removal is per Type, so clearing
    ''' one flag's question leaves questions for other flags standing.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal Type As String)

        If Expression Then
            BusinessObject.ValidationIssues.Add(New SubmissionAuthorIssue(BusinessObject, Type))
        Else
            BusinessObject.ValidationIssues.Remove(SubmissionAuthorIssue.GetKey(BusinessObject, Type))
        End If
    End Sub

End Class

''' <summary>
''' Single-key issue with a fixed message, raised and cleared per object through the key below.
''' </summary>
<Serializable()>
Public Class InvalidAnswerRequiredFlagIssue
    Inherits IssueBase
    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "If Answer Type is defined as Heading, Question should not marked required.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        ' Like the other single-issue keys here, this key ends "FullTypeName:". The form must
        ' stay exactly as written for Remove to find the issue.
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAnswerRequiredFlagIssue).FullName)
    End Function

    ''' <summary>
    ''' Takes the concrete BusinessObject. Add and Remove run unconditionally on their branch, with
    ''' no Contains test.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.BusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidAnswerRequiredFlagIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidAnswerRequiredFlagIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class

''' <summary>
''' Single-key issue with a fixed message, built with the six-argument base constructor.
''' </summary>
<Serializable()>
Public Class InvalidDisclosureRelationshipIssue
    Inherits IssueBase

    Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, True, "Invalid DisclosureRelationship seletecd.")
    End Sub
    Public Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
        Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidDisclosureRelationshipIssue).FullName)
    End Function

    ''' <summary>
    ''' Takes IBusinessObject. As in the other single-key Asserts, True adds without a Contains test
    ''' and False removes by the Guid-and-type key.
    ''' </summary>
    Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
        If Expression Then
            BusinessObject.ValidationIssues.Add(New InvalidDisclosureRelationshipIssue(BusinessObject))
        Else
            BusinessObject.ValidationIssues.Remove(InvalidDisclosureRelationshipIssue.GetKey(BusinessObject))
        End If
    End Sub
End Class
End Namespace
