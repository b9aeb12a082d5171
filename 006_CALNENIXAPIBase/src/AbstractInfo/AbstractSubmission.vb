' Extends a generated abstract-submission business object with workflow rules for a call for
' abstracts. Property overrides react to status, product, issue and transfer changes by stamping
' dates and switching read-only and required flags. Validate and IsSubmissionAllowed combine these
' rules with counts from database queries and lookups in the child collections (authors,
' disclosures, text blocks, files, topics). The first-load and new-row paths, OnFillComplete and
' BuildRow, both run SetReadOnlyandRequiredFields. File deletions are queued by FileNamesToDelete
' and carried out later by DeleteServerSideSubmissionFile, which share the pending-name list.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated.AbstractInfo
Imports CALNENIX.API.SponsorInfo
Imports CALNENIX.API.Requirements
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Common
Imports CALNENIX.Server.BusinessMessages.FileUploadDownload
Imports CALNENIX.ThirdPartyInterfaces
Imports System.Collections.Generic

Namespace AbstractInfo

    ''' <summary>
    ''' Serializable so it can cross serialization boundaries; the base type supplies the stored
    ''' columns and child collections, while this class adds behaviour only.
    ''' </summary>
    <Serializable()> _
    Public Class AbstractSubmission
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmission

        ''' <summary>
        ''' Set once any file name is queued. DeleteServerSideSubmissionFile does not clear it, so
        ''' it stays True after the files are removed.
        ''' </summary>
        Private _IsSubmissionFileDeleteRequired As Boolean = False
        ''' <summary>
        ''' Pending server-side file names queued by FileNamesToDelete and consumed by
        ''' DeleteServerSideSubmissionFile; entries are blanked as they are processed and the list
        ''' is then replaced.
        ''' </summary>
        Private _FileNameToDelete As New ArrayList


#Region "Public Constructors"
        ''' <summary>
        ''' Deserialization constructor required by the Serializable pattern; it only forwards to
        ''' the base type.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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
#End Region

#Region "Public Properties"


        ''' <summary>
        ''' Changing the external status also recomputes whether SubmissionDate is required and
        ''' stamps the status-related dates.
        ''' </summary>
        Public Overrides Property ExternalStatusCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ExternalStatusCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.ExternalStatusCode = Value
                ' Any status other than DRAFT makes SubmissionDate required; the comparison goes
                ' through Utilities.StringsEqual instead of the = operator.
                Required("SubmissionDate") = Not (Utilities.StringsEqual(MyBase.ExternalStatusCodeString, "DRAFT"))
                ' Passes the new status text so SetSubmissionDate can decide whether to stamp
                ' SubmissionDate and FinalDecisionFlag.
                SetSubmissionDate(ExternalStatusCodeString)
            End Set
        End Property


        Public Overrides Property InternalStatusCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.InternalStatusCode
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.InternalStatusCode = Value
                ' InternalStatusDate is normally locked, so it is unlocked only long enough to
                ' stamp today's server date and is then locked again. Callers can never edit it
                ' directly.
                [ReadOnly]("InternalStatusDate") = False
                InternalStatusDate = App.ServerDateTime.Date
                [ReadOnly]("InternalStatusDate") = True
            End Set
        End Property

        Public Overrides Property AcceptedForProductId() As Long
            Get
                Return MyBase.AcceptedForProductId
            End Get
            Set(ByVal Value As Long)
                ' The three AcceptedFor product fields are locked, so they are unlocked, filled
                ' from the resolved product, and locked again by SetProductFields.
                MyBase.AcceptedForProductId = Value
                [ReadOnly]("AcceptedForProductCode") = False
                [ReadOnly]("AcceptedForParentProduct") = False
                [ReadOnly]("AcceptedForProductSubsystem") = False
                If Not Me.ProductInfo Is Nothing Then
                    MyBase.AcceptedForProductCode = Me.ProductInfo.ProductCode
                    MyBase.AcceptedForParentProduct = Me.ProductInfo.ParentProduct
                    ' Writing through MyBase skips this class's AcceptedForProductSubsystem
                    ' override, so the issue fields' read-only state is not recomputed here;
                    ' SetReadOnlyandRequiredFields does that on load.
                    MyBase.AcceptedForProductSubsystem = Me.ProductInfo.SubsystemString
                Else
                    ' No matching product (for example an id of 0) blanks the copied fields
                    ' instead of leaving values from an earlier product.
                    MyBase.AcceptedForProductCode = ""
                    MyBase.AcceptedForParentProduct = ""
                    MyBase.AcceptedForProductSubsystem = ""
                End If
                ' Product fields become required only when a product id above zero is set; either
                ' way they end up read-only.
                SetProductFields(MyBase.AcceptedForProductId > 0)
            End Set
        End Property

        Public Overrides Property AcceptedForProductSubsystem() As String
            Get
                Return MyBase.AcceptedForProductSubsystem
            End Get
            Set(ByVal Value As String)
                MyBase.AcceptedForProductSubsystem = Value
                ' Issue fields stay editable only for the "SUB" subsystem; any other subsystem,
                ' including a blank one, locks them.
                SetIssueReadOnlyFields(Not Utilities.StringsEqual(AcceptedForProductSubsystem, "SUB"))
            End Set
        End Property

        Public Overrides Property IssueSequence() As Long
            Get
                Return MyBase.IssueSequence
            End Get
            Set(ByVal Value As Long)
                ' After the sequence changes, IssueDate is refreshed from the matching
                ' subscription issue. If no issue resolves, the previous IssueDate is kept
                ' unchanged.
                MyBase.IssueSequence = Value
                If Not SubscriptionIssueInfo Is Nothing Then
                    IssueDate = SubscriptionIssueInfo.IssueDate
                End If
            End Set
        End Property

        Public Overrides Property SupplementSequence() As Long
            Get
                Return MyBase.SupplementSequence
            End Get
            Set(ByVal Value As Long)
                ' Same refresh as IssueSequence, since the subscription issue lookup depends on
                ' both sequences.
                MyBase.SupplementSequence = Value
                If Not SubscriptionIssueInfo Is Nothing Then
                    IssueDate = SubscriptionIssueInfo.IssueDate
                End If
            End Set
        End Property

        Public Overrides Property AcceptedFlag() As Boolean
            Get
                Return MyBase.AcceptedFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.AcceptedFlag = Value
                ' Accepting copies the submitted type into AcceptedAsSubmissionTypeCode by looking
                ' up SubmissionTypeCode in the code list. Clearing the flag leaves the accepted
                ' type as it was.
                If AcceptedFlag Then
                    AcceptedAsSubmissionTypeCode = AcceptedAsSubmissionTypeCode.List(SubmissionTypeCode).ToCodeObject
                End If
            End Set
        End Property

        Public Overrides Property TransferredFlag() As Boolean
            Get
                Return MyBase.TransferredFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.TransferredFlag = Value
                ' A transferred submission has its descriptive fields (title, category,
                ' permissions and others) locked; clearing the flag unlocks them again.
                SetTransferredReadOnlyFields(MyBase.TransferredFlag)
            End Set
        End Property

        Public Overrides Property AbstractCallCode() As String
            Get
                Return MyBase.AbstractCallCode
            End Get
            Set(ByVal value As String)
                ' A new call code resets MinNumberOfRequiredReviewers to the call/type default
                ' when that configuration resolves. Any value entered earlier is overwritten.
                MyBase.AbstractCallCode = value
                If Not AbstractCallSubmissionTypeInfo Is Nothing Then
                    MyBase.MinNumberOfRequiredReviewers = AbstractCallSubmissionTypeInfo.DefaultMinReqReviewersPerSubmission
                End If
            End Set
        End Property
        ''' <summary>
        ''' Computed on each read from the submission window and the current external status; see
        ''' CheckCanEditSubmission.
        ''' </summary>
        Public Overrides ReadOnly Property CanEditSubmission() As Boolean
            Get
                Return CheckCanEditSubmission()
            End Get

        End Property
#End Region

#Region "Overridable methods"

        ''' <summary>
        ''' Mirrors AbstractCallCode: the call/type pair determines the default reviewer minimum, so
        ''' changing either side reapplies it.
        ''' </summary>
        Public Overrides Property SubmissionTypeCode As String
            Get
                Return MyBase.SubmissionTypeCode
            End Get
            Set(value As String)
                MyBase.SubmissionTypeCode = value
                If Not AbstractCallSubmissionTypeInfo Is Nothing Then
                    MyBase.MinNumberOfRequiredReviewers = AbstractCallSubmissionTypeInfo.DefaultMinReqReviewersPerSubmission
                End If

            End Set
        End Property


        ''' <summary>
        ''' Once the base type has built a new row, the field flags are applied so that new objects
        ''' start with the same locks as loaded ones.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetReadOnlyandRequiredFields()
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            If Not AbstractCallSubmissionTypeInfo Is Nothing Then
                MyBase.MinNumberOfRequiredReviewers = AbstractCallSubmissionTypeInfo.DefaultMinReqReviewersPerSubmission
            End If
            ' A fresh submission starts out related to itself.
            AbstractRelatedSubmissionId = AbstractSubmissionId
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Change notifications are suppressed while the base fill completes and the field
            ' flags are set, so loading data does not look like user edits; they are re-enabled
            ' afterwards.
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            SetReadOnlyandRequiredFields()
            DisableNotifyPropertyChange = False

        End Sub

        ''' <summary>
        ''' Runs the base validation, then the submission rules. Only when no errors were recorded
        ''' and an event code is present does it advance the review process and check disclosure
        ''' answers for automatic rejection.
        ''' </summary>
        Public Overrides Sub Validate()
            MyBase.Validate()
            ' The primary topic is copied from the topic children before the required check below,
            ' so the check sees the current primary topic.
            UpdateSubmissionPrimaryTopic()
            If AbstractCallSubmissionTypeInfo.UseTopicsFlag Then
                RequiredPropertyIssue.Assert(Me.PrimaryTopicCode.Length = 0, Me, "PrimaryTopicCode")
            End If
            RequiredPropertyIssue.Assert(ExternalStatusCodeString.Length = 0, Me, "ExternalStatusCode")
            ' A product id above zero is only valid if it links to this call/type; an id of zero
            ' skips the check.
            InvalidProductIssue.Assert(AcceptedForProductId > 0 AndAlso AbstractCallSubmissionTypeProductLinkInfo Is Nothing, Me)
            InvalidSubscriptionIssue.Assert(IssueSequence > 0 AndAlso SubscriptionIssueInfo Is Nothing, Me)
            InvalidAbstractSubmissionIssue.Assert(AcceptedAsSubmissionTypeCodeString.Length > 0 AndAlso AcceptedAbstractCallSubmissionTypeInfo Is Nothing, Me, "AcceptedAsSubmissionTypeCode")
            ' The container's row count is compared to MaxSubmissions. For example, with
            ' MaxSubmissions 2 and three rows in the container the issue is raised; a
            ' MaxSubmissions of 0 means no limit.
            InvalidAbstractSubmissionIssue.Assert(Not AbstractCallSubmissionTypeInfo Is Nothing AndAlso AbstractCallSubmissionTypeInfo.MaxSubmissions > 0 AndAlso Container.Count > AbstractCallSubmissionTypeInfo.MaxSubmissions, Me, "MaxSubmissions")

            ' On the submit event the submission date is stamped with the full server date and
            ' time, not just the date used by SetSubmissionDate, and it must not fall before the
            ' web submittal start date.
            If EventStatusCode = "SUBMISSION_SUBMITTED" Then
                [ReadOnly]("SubmissionDate") = False
                SubmissionDate = App.ServerDateTime
                [ReadOnly]("SubmissionDate") = True
                InvalidSubmissionDateIssue.Assert(SubmissionDate <> Date.MinValue AndAlso SubmissionDate < AbstractCallSubmissionTypeInfo.WebSubmittalStartDate, Me, "SubmissionDate > SubmissionTypeStartDate")
                PrimaryAuthorExistIssue.Assert(Not IsPrimaryAuthorExist, Me)
            End If
            ' Review-process side effects run only on an error-free object, so a submission that
            ' failed validation never has its review status advanced.
            If ValidationIssues.ErrorCount = 0 AndAlso Not String.IsNullOrEmpty(EventStatusCode) Then
                Dim objAbsRevProcess As New AbstractReviewProcess(EventStatusCode)
                Dim oSubmission As IAbstractSubmission = Me
                objAbsRevProcess.SetReviewProcessStatus(oSubmission)
                ' Runs after the review process has set its status, so a disqualifying disclosure
                ' answer replaces that status with DECLINED.
                CheckRejectedAnswer()
            End If
        End Sub
        ''' <summary>
        ''' Editing requires two things: today must fall inside the call/type window, and the status
        ''' must permit changes. An end date of Date.MinValue means the window has no end.
        ''' </summary>
        Private Function CheckCanEditSubmission() As Boolean
            Dim bCanEditSubmission As Boolean

            bCanEditSubmission = (AbstractCallSubmissionTypeInfo.SubmissionTypeStartDate <= App.ServerDateTime.Date AndAlso
                                  (AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate = Date.MinValue OrElse AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate >= App.ServerDateTime.Date))
            If bCanEditSubmission Then
                ' FINALIST and ACCEPTED are editable only if the call allows updates after
                ' acceptance; UNDER_REVIEW is editable only until a reviewer accepts. For example,
                ' UNDER_REVIEW with NumberOfAcceptedReviewers 0 gives True.
                bCanEditSubmission = ((ExternalStatusCodeString = "FINALIST" OrElse ExternalStatusCodeString = "ACCEPTED") AndAlso AbstractCallSubmissionTypeInfo.AllowSubmitterUpdateAfterAcceptFlag) OrElse (ExternalStatusCodeString = "UNDER_REVIEW" AndAlso NumberOfAcceptedReviewers = 0)
                If Not bCanEditSubmission Then
                    Dim statusCode() As String = {"DRAFT", "DECLINED", "PROVISIONALLY_APPROVED", "NEEDS_REVISION", "RETURNED", "WITHDRAWN"}
                    ' Otherwise the status must match one of the open statuses. The match tests
                    ' whether a listed code contains the status text, so it is substring
                    ' containment and not exact equality.
                    bCanEditSubmission = statusCode.Any(Function(p) p.Contains(Me.ExternalStatusCodeString))

                End If
            End If
            Return bCanEditSubmission
        End Function

        ''' <summary>
        ''' Declines the submission automatically when an answer it holds matches a question's
        ''' configured rejection answer. Only drop-down and yes/no questions that define a rejection
        ''' subcode take part.
        ''' </summary>
        Private Sub CheckRejectedAnswer()
            If AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeDisclosureQuestionControls.Count > 0 Then
                Dim oSubmissionDisclosureInfo As IAbstractSubmissionDisclosure
                Dim htSearchParm As New System.Collections.Specialized.ListDictionary
                For Each oAbstractCallSubmissionTypeDisclosureQuestionControlInfo As IAbstractCallSubmissionTypeDisclosureQuestionControl In AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeDisclosureQuestionControls
                    If oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.AnswerTypeCodeString = "DROP_DOWN" OrElse oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.AnswerTypeCodeString = "YES_NO" Then
                        If Not String.IsNullOrEmpty(oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.RejectionDisclosureAnswerSubcodeString) Then
                            oSubmissionDisclosureInfo = Nothing
                            ' A single ListDictionary is reused for each question, so it is
                            ' cleared before the two search keys (question control id and
                            ' rejection subcode) are set.
                            htSearchParm.Clear()
                            htSearchParm("AbstractCallSubmissionTypeDisclosureQuestionControlId") = oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.AbstractCallSubmissionTypeDisclosureQuestionControlId
                            htSearchParm("DisclosureAnswerSubcode") = oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.RejectionDisclosureAnswerSubcodeString
                            oSubmissionDisclosureInfo = AbstractSubmissionDisclosures.FindObject(htSearchParm)
                            If Not oSubmissionDisclosureInfo Is Nothing Then
                                [ReadOnly]("ExternalStatusCode") = False
                                ' This sets Code on the existing code object rather than assigning
                                ' the property, so the ExternalStatusCode setter does not run and
                                ' its date stamping and FinalDecisionFlag logic are skipped.
                                ExternalStatusCode.Code = "DECLINED"
                                [ReadOnly]("ExternalStatusCode") = True
                                ' The first matching rejection answer is enough; the remaining
                                ' questions are not checked.
                                Exit Sub
                            End If
                        End If
                    End If
                Next
            End If
        End Sub


        Public Overrides Property IsSubmissionFileDeleteRequired As Boolean
            Get
                Return _IsSubmissionFileDeleteRequired
            End Get
            Set(value As Boolean)
                _IsSubmissionFileDeleteRequired = value
            End Set
        End Property

        ''' <summary>
        ''' Queues a file name for later server-side deletion. An empty name is ignored and does not
        ''' raise the deletion flag.
        ''' </summary>
        Public Overrides Sub FileNamesToDelete(ByVal FileName As String)
            If FileName.Length > 0 Then
                _FileNameToDelete.Add(FileName)
                _IsSubmissionFileDeleteRequired = True
            End If


        End Sub
        ''' <summary>
        ''' Deletes every queued file from the folder built as
        ''' AbstractCallCode\SubmissionTypeCode\AbstractSubmissionId; for example call "C1", type
        ''' "ORAL" and id 42 give "C1\ORAL\42". Returns True if at least one deletion call was made,
        ''' whatever the string DeleteFile returns.
        ''' </summary>
        Public Overrides Function DeleteServerSideSubmissionFile() As Boolean
            Dim bDeleteStatus = False
            If (_FileNameToDelete.Count > 0) Then
                For iCount As Integer = 0 To (_FileNameToDelete.Count - 1)
                    If _FileNameToDelete(iCount) <> "" Then
                        Dim str As String = ""
                        str = FileOperation.DeleteFile(CType(0, Server.BusinessMessages.FileUploadDownload.UploadResourceType), CType(_FileNameToDelete(iCount).ToString(), String), Me.AbstractCallCode & "\" & Me.SubmissionTypeCode & "\" & Me.AbstractSubmissionId)
                        ' Each entry is blanked once its deletion has been requested, and the
                        ' whole list is then replaced, so a second call finds nothing to delete.
                        _FileNameToDelete(iCount) = ""
                        bDeleteStatus = True
                    End If
                Next
                _FileNameToDelete = New ArrayList
            End If
            Return (bDeleteStatus)
        End Function

        ''' <summary>
        ''' Runs the submission checks in a fixed order and stops evaluating at the first failure.
        ''' The message left in msg belongs to the last check that ran, which is the failing one,
        ''' and a single SubmissionNotAllowed issue carries it.
        ''' </summary>
        Public Overrides Function IsSubmissionAllowed() As Boolean

            Dim bAllow As Boolean = True
            Dim msg As String = String.Empty
            ' A MaxSubmissions of 0 skips the count check. For example, with a limit of 3 and two
            ' counted non-draft submissions the check passes; with three it fails.
            If (AbstractCallSubmissionTypeInfo.MaxSubmissions > 0) Then
                bAllow = GetSubmissionCount() < AbstractCallSubmissionTypeInfo.MaxSubmissions
                msg = "You have reached the allowed number of submissions."
            End If
            If bAllow = True Then
                ' Uses the same start/end window rule as CheckCanEditSubmission, where an end date
                ' of Date.MinValue leaves the window open.
                bAllow = AbstractCallSubmissionTypeInfo.SubmissionTypeStartDate <= App.ServerDateTime.Date AndAlso (AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate = Date.MinValue OrElse AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate >= App.ServerDateTime.Date)
                msg = "Online submissions closed at this time."
            End If
            If bAllow = True Then
                bAllow = AreAllRequiredDisclosureQuestionAnswered()
                msg = "All disclosure questions need to be answered"
            End If
            If bAllow = True Then
                bAllow = (AbstractCallSubmissionTypeInfo.MinAttachments <= AbstractSubmissionFiles.Count)
                msg = "Min number of attachments required."
            End If
            If bAllow = True Then
                ' Only run when the call/type has author disclosure controls; if it has none, msg
                ' keeps the previous check's text, but bAllow is already True so no issue is
                ' raised.
                If AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeAuthorDisclosureControls.Count > 0 Then
                    bAllow = IsDisclosureReceived()
                    msg = "Author disclosure not received."
                End If
            End If
            If bAllow = True Then
                bAllow = AreAllTextBlocksAnswered()
                msg = "All questions are not answered."
            End If
            If bAllow = True Then
                bAllow = CheckForPrimaryAuthor()
                msg = "Primary author not defined for this Submission."
            End If
            If bAllow = True Then
                bAllow = CanPrimaryAuthorAllowToSubmit()
                msg = "Primary author not allowed to submit."
            End If
            ' Assert raises the issue only when bAllow is False; otherwise msg is ignored.
            SubmissionNotAllowed.Assert(Not bAllow, Me, msg)
            Return (bAllow)
        End Function

        ''' <summary>
        ''' True if any author on this submission is flagged as primary; the loop does not stop at
        ''' the first match.
        ''' </summary>
        Private Function CheckForPrimaryAuthor() As Boolean
            Dim bPrimaryAuthor As Boolean = False
            For Each oAbstractSubmissionAuthor As IAbstractSubmissionAuthor In AbstractSubmissionAuthors
                If oAbstractSubmissionAuthor.PrimaryAuthorFlag Then
                    bPrimaryAuthor = True
                End If
            Next

            Return bPrimaryAuthor
        End Function
        ''' <summary>
        ''' Only the first primary author found is checked; if no author is flagged as primary the
        ''' result is False.
        ''' </summary>
        Private Function CanPrimaryAuthorAllowToSubmit() As Boolean
            For Each oAbstractSubmissionAuthor As IAbstractSubmissionAuthor In AbstractSubmissionAuthors
                If oAbstractSubmissionAuthor.PrimaryAuthorFlag Then
                    Return IsPrimaryAuthorAllowToSubmit(oAbstractSubmissionAuthor.MasterCustomerId, oAbstractSubmissionAuthor.SubCustomerId)
                End If
            Next

            Return False
        End Function
        ''' <summary>
        ''' Every active, answer-required control whose block type is "SUBMISSION" (compared in
        ''' upper case) needs at least one matching text block child. When the call does not use
        ''' text blocks this returns True.
        ''' </summary>
        Private Function AreAllTextBlocksAnswered() As Boolean
            If AbstractCallSubmissionTypeInfo.UseTextBlocksFlag Then
                For Each oAbstractCallSubmissionTypeTextBlockControlInfo As IAbstractCallSubmissionTypeTextBlockControl In AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeTextBlockControls
                    Dim arrsubmissionTextBlocks As IBusinessObject()

                    If oAbstractCallSubmissionTypeTextBlockControlInfo.ActiveFlag AndAlso oAbstractCallSubmissionTypeTextBlockControlInfo.AnswerRequiredFlag AndAlso oAbstractCallSubmissionTypeTextBlockControlInfo.BlockTypeCodeString.ToUpper = "SUBMISSION" Then
                        arrsubmissionTextBlocks = AbstractSubmissionTextBlocks.FindAll("AbstractCallSubmissionTypeTextBlockControlId", oAbstractCallSubmissionTypeTextBlockControlInfo.AbstractCallSubmissionTypeTextBlockControlId)
                        If arrsubmissionTextBlocks Is Nothing OrElse arrsubmissionTextBlocks.Length = 0 Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return True
        End Function
        ''' <summary>
        ''' When author disclosure questions are in use, one author with DisclosureReceivedFlag set
        ''' satisfies the check; it does not require this of every author.
        ''' </summary>
        Private Function IsDisclosureReceived() As Boolean
            If AbstractCallSubmissionTypeInfo.UseAuthorDisclosureQuestionFlag Then
                Dim arrIsDisclosureReceived As IBusinessObject() = AbstractSubmissionAuthors.FindAll("DisclosureReceivedFlag", True)
                If Not arrIsDisclosureReceived Is Nothing AndAlso arrIsDisclosureReceived.Length > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If

        End Function
        Private Function AreMinimumAttachmentsSubmitted() As Boolean
            Return (AbstractCallSubmissionTypeInfo.MinAttachments <= AbstractSubmissionFiles.Count)
        End Function
        ''' <summary>
        ''' Each active, required disclosure question must have an answer child whose
        ''' AnswerConsolidatedValue is non-empty; a missing child and a blank answer both fail.
        ''' </summary>
        Private Function AreAllRequiredDisclosureQuestionAnswered() As Boolean
            If AbstractCallSubmissionTypeInfo.UseSubmissionDisclosureQuestionFlag Then
                Dim oAbstractSubmissionDisclosure As IAbstractSubmissionDisclosure
                For Each oAbstractCallSubmissionTypeDisclosureQuestionControlInfo As IAbstractCallSubmissionTypeDisclosureQuestionControl In AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeDisclosureQuestionControls
                    If (oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.ActiveFlag AndAlso oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.AnswerRequiredFlag) Then
                        oAbstractSubmissionDisclosure = AbstractSubmissionDisclosures.FindObject("AbstractCallSubmissionTypeDisclosureQuestionControlId", oAbstractCallSubmissionTypeDisclosureQuestionControlInfo.AbstractCallSubmissionTypeDisclosureQuestionControlId)
                        If (oAbstractSubmissionDisclosure Is Nothing) Then
                            Return (False)
                        End If
                        If String.IsNullOrEmpty(oAbstractSubmissionDisclosure.AnswerConsolidatedValue) Then
                            Return False
                        End If
                    End If
                Next
            End If
            Return (True)
        End Function

        ''' <summary>
        ''' Counts the distinct submission ids for the same organization, unit, call and submission
        ''' type, excluding DRAFT and WITHDRAWN. This submission is included if it is already stored
        ''' with a counted status. A failed query yields 0.
        ''' </summary>
        Private Function GetSubmissionCount() As Integer
            Dim oResult As IQueryResult
            Dim iCount As Integer = 0
            Dim oSelectRequest As ISelectRequest
            oSelectRequest = New SelectRequest("SubmissionCount")
            With oSelectRequest
                .Tables.Add("ABS_SUBMISSION")
                .Tables("ABS_SUBMISSION").ResultColumns.Add("ABS_SUBMISSION_ID")
                .Distinct = True
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ORG_ID", "ORG_ID", Me.OrganizationId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ABS_CALL_CODE", "ABS_CALL_CODE", Me.AbstractCallCode))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "SUBMISSION_TYPE_CODE", "SUBMISSION_TYPE_CODE", Me.SubmissionTypeCode))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "EXTERNAL_STATUS_CODE", "EXTERNAL_STATUS_CODE", "DRAFT", ParameterDirection.Input, QueryOperatorType.NotEqualTo, ConjunctionType.And, True))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "EXTERNAL_STATUS_CODE", "EXTERNAL_STATUS_CODE1", "WITHDRAWN", ParameterDirection.Input, QueryOperatorType.NotEqualTo, ConjunctionType.And, False, True))
            End With
            oResult = App.Execute(oSelectRequest)
            If oResult.Success AndAlso Not oResult.DataSet Is Nothing AndAlso oResult.DataSet.Tables.Count > 0 Then
                iCount = oResult.DataSet.Tables(0).Rows.Count
            End If

            Return iCount
        End Function
        ''' <summary>
        ''' The author must belong to this submission. The checks then apply in order: the
        ''' per-author limit on other submissions, membership when the call requires it, and the
        ''' configured validation stored procedure.
        ''' </summary>
        Public Overrides Function IsPrimaryAuthorAllowToSubmit(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
            Dim bPrimaryAuthorAllowToSubmit As Boolean = False
            Dim oPrimaryAbstractSubmissionAuthor As IAbstractSubmissionAuthor = Nothing

            oPrimaryAbstractSubmissionAuthor = GetSubmissionAuthor(MasterCustomerId, SubCustomerId)
            If oPrimaryAbstractSubmissionAuthor Is Nothing Then
                Return False
            End If
            If AbstractCallSubmissionTypeInfo.DefaultMaxSubmissionsPerAuthor > 0 Then
                ' Counts only the author's other primary-author submissions. For example, with
                ' DefaultMaxSubmissionsPerAuthor 2 and two others already counted, the result is
                ' False; a limit of 0 skips the check.
                bPrimaryAuthorAllowToSubmit = GetOtherSubmissionCountForPrimaryAuthor(MasterCustomerId, SubCustomerId) < AbstractCallSubmissionTypeInfo.DefaultMaxSubmissionsPerAuthor
            Else
                bPrimaryAuthorAllowToSubmit = True
            End If
            If bPrimaryAuthorAllowToSubmit Then
                If AbstractCallSubmissionTypeInfo.PrimaryAuthorMustBeMemberFlag Then
                    ' When membership is required, the author must be both flagged primary and a
                    ' member.
                    bPrimaryAuthorAllowToSubmit = (oPrimaryAbstractSubmissionAuthor.PrimaryAuthorFlag AndAlso oPrimaryAbstractSubmissionAuthor.MemberFlag)

                End If
            End If
            If bPrimaryAuthorAllowToSubmit Then

                ' A blank procedure name skips the stored-procedure check.
                If (AbstractCallSubmissionTypeInfo.AuthorValidationStoredProcedure.Length > 0) Then

                    bPrimaryAuthorAllowToSubmit = (oPrimaryAbstractSubmissionAuthor.PrimaryAuthorFlag AndAlso IsAuthorMeetsSPRequirement(AbstractCallSubmissionTypeInfo.AuthorValidationStoredProcedure, MasterCustomerId, SubCustomerId))
                End If
            End If

            Return bPrimaryAuthorAllowToSubmit
        End Function
        ''' <summary>
        ''' Returns the first author on this submission with matching customer ids, or Nothing; the
        ''' master id is compared with Utilities.StringsEqual.
        ''' </summary>
        Private Function GetSubmissionAuthor(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As IAbstractSubmissionAuthor
            For Each oAbstractSubmissionAuthor As IAbstractSubmissionAuthor In AbstractSubmissionAuthors
                If (Utilities.StringsEqual(oAbstractSubmissionAuthor.MasterCustomerId, MasterCustomerId) AndAlso oAbstractSubmissionAuthor.SubCustomerId = SubCustomerId) Then
                    Return oAbstractSubmissionAuthor
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' The procedure name must appear in the first column of the configured list of author
        ''' validation procedures.
        ''' </summary>
        Private Function IsAuthorValidationSPExist(ByVal SPName As String) As Boolean
            Dim bExist As Boolean = False
            For Each r As DataRow In AbstractCallSubmissionTypeInfo.GetAuthorValidationStoredProcedureList().Rows
                If Utilities.StringsEqual(SPName, r(0).ToString) Then
                    Return True
                End If
            Next
            Return bExist
        End Function

        Private Function IsAuthorMeetsSPRequirement(ByVal SPName As String, ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Boolean
            Dim bMeetSpRequirement As Boolean = False
            If Not IsAuthorValidationSPExist(SPName) Then
                Return False
            End If
            Dim oStoredProcedureRequest As New StoredProcedureRequest(SPName)
            With oStoredProcedureRequest.InvocationParameters
                .Add(New StoredProcedureParameterItem("@MasterCustomerId", CType(MasterCustomerId, String), ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@SubCustomerId", CType(SubCustomerId, Integer), ParameterDirection.Input))
                .Add(New StoredProcedureParameterItem("@Result", CType("", String), ParameterDirection.Output))
            End With
            Dim oQueryRequest As New QueryRequest(oStoredProcedureRequest)
            Dim oResult As IQueryResult

            oResult = App.Execute(oQueryRequest)

            If oResult.Success Then
                If oResult.DataSet.Tables(0).Rows.Count > 0 Then
                    If (Utilities.StringsEqual(oResult.DataSet.Tables(0).Rows(0)(0).ToString, "@Result")) Then
                        bMeetSpRequirement = Utilities.StringsEqual(oResult.DataSet.Tables(0).Rows(0)(1).ToString, "Y")
                    End If
                End If
                Return bMeetSpRequirement
            Else
                Return False
            End If

        End Function

        ''' <summary>
        ''' Joins authors to submissions to count distinct other submissions (excluding this id) in
        ''' the same organization, unit, call and type where the given customer is primary author
        ''' and the status is neither DRAFT nor WITHDRAWN. A failed query yields 0.
        ''' </summary>
        Private Function GetOtherSubmissionCountForPrimaryAuthor(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer) As Integer
            Dim oResult As IQueryResult
            Dim iCount As Integer = 0
            Dim oSelectRequest As ISelectRequest
            oSelectRequest = New SelectRequest("SubmissionCount")
            With oSelectRequest
                .Tables.Add("ABS_SUBMISSION_AUTHOR")
                .Tables.Add("ABS_SUBMISSION")
                .Tables("ABS_SUBMISSION").ResultColumns.Add("ABS_SUBMISSION_ID")
                .Distinct = True
                .TableJoins.Add(New TableJoin("ABS_SUBMISSION_ID", "ABS_SUBMISSION", "ABS_SUBMISSION_AUTHOR", JoinType.LeftOuterJoin))
                With .TableJoins("ABS_SUBMISSION_ID")
                    .ColumnJoins.Add(New ColumnJoin("ABS_SUBMISSION_ID", "ABS_SUBMISSION_ID", QueryOperatorType.EqualTo))
                End With
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ORG_ID", "ORG_ID", Me.OrganizationId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.OrganizationUnitId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ABS_CALL_CODE", "ABS_CALL_CODE", Me.AbstractCallCode))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "SUBMISSION_TYPE_CODE", "SUBMISSION_TYPE_CODE", Me.SubmissionTypeCode))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "ABS_SUBMISSION_ID", "ABS_SUBMISSION_ID", Me.AbstractSubmissionId, ParameterDirection.Input, QueryOperatorType.NotEqualTo))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "EXTERNAL_STATUS_CODE", "EXTERNAL_STATUS_CODE", "DRAFT", ParameterDirection.Input, QueryOperatorType.NotEqualTo, ConjunctionType.And, True))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION", "EXTERNAL_STATUS_CODE", "EXTERNAL_STATUS_CODE1", "WITHDRAWN", ParameterDirection.Input, QueryOperatorType.NotEqualTo, ConjunctionType.And, False, True))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION_AUTHOR", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", MasterCustomerId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION_AUTHOR", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", SubCustomerId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION_AUTHOR", "PRIMARY_AUTHOR_FLAG", "PRIMARY_AUTHOR_FLAG", "Y"))
            End With
            oResult = App.Execute(oSelectRequest)
            If oResult.Success AndAlso Not oResult.DataSet Is Nothing AndAlso oResult.DataSet.Tables.Count > 0 Then
                iCount = oResult.DataSet.Tables(0).Rows.Count
            End If

            Return iCount
        End Function
        ''' <summary>
        ''' Used by Validate on the submit event; true if at least one author child is flagged as
        ''' primary.
        ''' </summary>
        Private Function IsPrimaryAuthorExist() As Boolean
            Dim PrimaryAuthorExistIssue As IBusinessObject()
            PrimaryAuthorExistIssue = AbstractSubmissionAuthors.FindAll("PrimaryAuthorFlag", True)
            If Not PrimaryAuthorExistIssue Is Nothing AndAlso PrimaryAuthorExistIssue.Length > 0 Then
                Return True
            Else
                Return False
            End If
        End Function
        Private Function GetAbstractSubmissionCount(ByVal oProperty As String) As Integer
            Dim iCount As IBusinessObject()
            iCount = Me.Container.FindAll(oProperty, True)
            If Not iCount Is Nothing Then
                Return iCount.Length
            Else
                Return 1
            End If
        End Function
        ''' <summary>
        ''' Status, date and decision fields are always locked, and AcceptedAsSubmissionTypeCode is
        ''' editable only when the submission is accepted. Product, issue, transfer and
        ''' lead-reviewer flags are set only for objects that already exist, so new rows keep their
        ''' base flags for those fields.
        ''' </summary>
        Private Sub SetReadOnlyandRequiredFields()
            Required("SubmissionDate") = Not (Utilities.StringsEqual(MyBase.ExternalStatusCodeString, "DRAFT"))
            [ReadOnly]("SubmissionDate") = True
            [ReadOnly]("ExternalStatusCode") = True
            [ReadOnly]("ExternalStatusDate") = True
            [ReadOnly]("InternalStatusCode") = True
            [ReadOnly]("InternalStatusDate") = True
            [ReadOnly]("TransferredFlag") = True
            [ReadOnly]("AcceptedAsSubmissionTypeCode") = Not MyBase.AcceptedFlag
            [ReadOnly]("PrimaryTopicCode") = True
            [ReadOnly]("FinalistFlag") = True
            [ReadOnly]("AcceptedFlag") = True
            [ReadOnly]("ResubmittalFlag") = True
            If Not Me.IsNewObjectFlag Then
                [ReadOnly]("AcceptedForProductId") = Not MyBase.AcceptedFlag
                SetProductFields(MyBase.AcceptedForProductId > 0)
                SetIssueReadOnlyFields(Not Utilities.StringsEqual(AcceptedForProductSubsystem, "SUB"))
                SetTransferredReadOnlyFields(MyBase.TransferredFlag)
                ' The lead reviewer recommendation is editable only when the call/type review type
                ' is REVIEW_BD_CHAIR_SCORES; this costs a database lookup each time the flags are
                ' applied.
                [ReadOnly]("LeadReviewerRecommendationCode") = Not Utilities.StringsEqual(GetReviewTypeCode(), "REVIEW_BD_CHAIR_SCORES")
                [ReadOnly]("NumberOfAcceptedReviewers") = True
                [ReadOnly]("NumberOfCompletedReviews") = True
            End If
        End Sub

        ''' <summary>
        ''' Reads REVIEW_TYPE_CODE for this submission's organization, unit, call and type key,
        ''' falling back to String.Empty when no value is found.
        ''' </summary>
        Private Function GetReviewTypeCode() As String
            Dim _hash As New Hashtable
            _hash.Add("ORG_ID", OrganizationId)
            _hash.Add("ORG_UNIT_ID", OrganizationUnitId)
            _hash.Add("ABS_CALL_CODE", AbstractCallCode)
            _hash.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCode)

            Return CStr(AbstractCommon.GetColumnValue("ABS_CALL_SUBMISSION_TYPE", "REVIEW_TYPE_CODE", False, _hash, String.Empty))
        End Function
        Private Sub SetTransferredReadOnlyFields(ByVal oReadOnly As Boolean)
            [ReadOnly]("CategoryCode") = oReadOnly
            [ReadOnly]("ExpertiseLevelCode") = oReadOnly
            [ReadOnly]("LengthInMinutes") = oReadOnly

            [ReadOnly]("Title") = oReadOnly
            [ReadOnly]("PermissionToRecordFlag") = oReadOnly
            [ReadOnly]("PermissionToPhotographFlag") = oReadOnly
            [ReadOnly]("PermissionToPublishFlag") = oReadOnly
            [ReadOnly]("EditorDecisionCode") = oReadOnly
        End Sub
        ''' <summary>
        ''' The parameter shadows the Required property, so Me.Required must be used to reach the
        ''' property; the product fields themselves are always left read-only.
        ''' </summary>
        Private Sub SetProductFields(ByVal Required As Boolean)
            Me.Required("AcceptedForProductCode") = Required
            Me.Required("AcceptedForParentProduct") = Required
            Me.Required("AcceptedForProductSubsystem") = Required

            [ReadOnly]("AcceptedForProductCode") = True
            [ReadOnly]("AcceptedForParentProduct") = True
            [ReadOnly]("AcceptedForProductSubsystem") = True
        End Sub
        Private Sub SetIssueReadOnlyFields(ByVal oReadOnly As Boolean)
            [ReadOnly]("IssueSequence") = oReadOnly
            [ReadOnly]("SupplementSequence") = oReadOnly
            [ReadOnly]("IssueDate") = oReadOnly
            [ReadOnly]("PageNumber") = oReadOnly
        End Sub
        ''' <summary>
        ''' Stamps ExternalStatusDate on every status change. SubmissionDate is set only once, the
        ''' first time the status becomes SUBMITTED. ACCEPTED or DECLINED set FinalDecisionFlag, and
        ''' no status clears it again.
        ''' </summary>
        Private Sub SetSubmissionDate(ByVal ExternalStatus As String)
            [ReadOnly]("ExternalStatusDate") = False
            ExternalStatusDate = App.ServerDateTime.Date
            [ReadOnly]("ExternalStatusDate") = True
            If Me.SubmissionDate = Date.MinValue AndAlso Utilities.StringsEqual(ExternalStatus, "SUBMITTED") Then
                [ReadOnly]("SubmissionDate") = False
                SubmissionDate = App.ServerDateTime.Date
                [ReadOnly]("SubmissionDate") = True
            End If
            If Utilities.StringInArr(ExternalStatus, New String() {"ACCEPTED", "DECLINED"}) Then
                FinalDecisionFlag = True
            End If

        End Sub


        Private Function SubmissionReviewers() As Integer
            Dim oResult As IQueryResult
            Dim iCount As Integer = 0
            Dim oSelectRequest As ISelectRequest
            oSelectRequest = New SelectRequest("SubmissionReviewers")
            With oSelectRequest
                .Tables.Add("ABS_SUBMISSION_REVIEWER")
                With .Tables("ABS_SUBMISSION_REVIEWER").ResultColumns
                    .Add("MASTER_CUSTOMER_ID")
                    .Add("SUB_CUSTOMER_ID")
                End With
                .Distinct = True
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION_REVIEWER", "ABS_SUBMISSION_ID", "ABS_SUBMISSION_ID", Me.AbstractSubmissionId))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION_REVIEWER", "ASSIGNMENT_STATUS_CODE", "ASSIGNMENT_STATUS_CODE", "ACCEPTED", ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.And, True))
                .Parameters.Add(New ParameterItem("ABS_SUBMISSION_REVIEWER", "ASSIGNMENT_STATUS_CODE", "ASSIGNMENT_STATUS_CODE1", "COMPLETED", ParameterDirection.Input, QueryOperatorType.EqualTo, ConjunctionType.Or, False, True))
            End With
            oResult = App.Execute(oSelectRequest)
            If oResult.Success AndAlso Not oResult.DataSet Is Nothing AndAlso oResult.DataSet.Tables.Count > 0 Then
                iCount = oResult.DataSet.Tables(0).Rows.Count
            End If

            Return iCount
        End Function

        Private Sub AutomaticCreateSubmissionActivity()
            Dim oSubActvity As IAbstractSubmissionActivity = Nothing
            oSubActvity = Me.AbstractSubmissionActivities.AddNew
            With oSubActvity
                .ReviewProcessEventCode = .ReviewProcessEventCode.List(0).ToCodeObject
                .ReviewProcessEventDate = App.ServerDateTime.Date
            End With
        End Sub

        ''' <summary>
        ''' Copies the Topic of the first primary-flagged topic child into PrimaryTopicCode, or an
        ''' empty string if there is none. An empty value then fails the required check in Validate
        ''' when the call uses topics.
        ''' </summary>
        Private Sub UpdateSubmissionPrimaryTopic()
            Dim strPrimaryTopicCode As String = String.Empty
            Dim oAbstractSubmissionTopicsInfo As IBusinessObject() = Me.AbstractSubmissionTopics.FindAll("PrimaryTopicFlag", True)
            If Not oAbstractSubmissionTopicsInfo Is Nothing AndAlso oAbstractSubmissionTopicsInfo.Length > 0 Then
                strPrimaryTopicCode = CType(oAbstractSubmissionTopicsInfo(0), IAbstractSubmissionTopic).Topic
            End If
            [ReadOnly]("PrimaryTopicCode") = False
            PrimaryTopicCode = strPrimaryTopicCode
            [ReadOnly]("PrimaryTopicCode") = True

        End Sub
#End Region

        Private _ProcessEventCodeTemp As String
        ''' <summary>
        ''' Plain value holder with no side effects; nothing in this class reads it.
        ''' </summary>
        Public Property ProcessEventCodeTemp() As String
            Get
                Return _ProcessEventCodeTemp
            End Get
            Set(value As String)
                _ProcessEventCodeTemp = value
            End Set
        End Property
    End Class

End Namespace
