Imports System
Imports System.Collections
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports CALNENIX.API
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.Business
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common

Imports CALNENIX.API.Base.AbstractInfo

Namespace AbstractInfo

    ''' <summary>
    ''' Business object for one submission type in a call. It holds the date, quota and attachment
    ''' rules, the cached submission counts, the review process events and the reviewer actions.
    ''' </summary>
    <Serializable()> _
     Public Class AbstractCallSubmissionType
        Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionType

#Region " Overloaded New() constructors to initiate Base.AbstractCallSubmissionType objects "

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub 'New

        Public Sub New()
            MyBase.New()
        End Sub 'New

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub 'New

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub 'New

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub 'New

#End Region

        ''' <summary>
        ''' Override so that we know when the start date changed (so that we can
        ''' set the web submit new date appropriately).
        ''' </summary>
        Public Overrides Property SubmissionTypeStartDate() As Date
            Get
                Return MyBase.SubmissionTypeStartDate
            End Get
            Set(ByVal value As Date)
                MyBase.SubmissionTypeStartDate = value
                ' Every start date assignment also overwrites WebSubmittalStartDate. A different
                ' web start must therefore be set after the start date, or it is lost.
                WebSubmittalStartDate = SubmissionTypeStartDate
            End Set
        End Property


        ''' <summary>
        ''' Set the ReadOnly property on calls if the end date is changed
        ''' </summary>
        Public Overrides Property SubmissionTypeEndDate() As Date
            Get
                Return MyBase.SubmissionTypeEndDate
            End Get
            Set(ByVal value As Date)
                MyBase.SubmissionTypeEndDate = value

                'If the Abstract Call End Date < today then update the ReadOnly setting of all Abstract Reviewers if exists.
                If SubmissionTypeEndDate < App.ServerDateTime.Date Then
                    ' Reviewers are touched only when the new end date is before today's server
                    ' date. A future or cleared end date leaves their ParticipationStatusCode lock
                    ' as it was.
                    Dim oAbsCallSubTypeReviewer As IAbstractCallSubmissionTypeReviewer
                    For Each oAbsCallSubTypeReviewer In Me.AbstractCallSubmissionTypeReviewers
                        oAbsCallSubTypeReviewer.ReadOnly("ParticipationStatusCode") = False
                    Next
                End If
            End Set
        End Property


        ''' <summary>
        ''' State Machine
        ''' </summary>
        Public Overrides Property ReviewTypeCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ReviewTypeCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.ReviewTypeCode = Value
                ' Required only when setup is complete and the review type is REVIEWER.
                ' SetRequiredFields applies the same rule.
                Me.Required("ReviewerApprovedForCode") = (SetupCompletedFlag AndAlso Utilities.StringsEqual(Me.ReviewTypeCodeString, "REVIEWER"))
            End Set
        End Property


        ''' <summary>
        ''' State Machine
        ''' </summary>
        Public Overrides Property ValidateTopicControlCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ValidateTopicControlCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.ValidateTopicControlCode = Value
                ' The validation topic can be edited only under SYSTEM_LIST, and it is required
                ' only then if setup is complete.
                Me.ReadOnly("ValidationTopicCode") = Not Utilities.StringsEqual(Me.ValidateTopicControlCodeString, "SYSTEM_LIST")
                Me.Required("ValidationTopicCode") = (SetupCompletedFlag AndAlso Utilities.StringsEqual(Me.ValidateTopicControlCodeString, "SYSTEM_LIST"))
            End Set
        End Property


        ''' <summary>
        ''' State Machine
        ''' </summary>
        Public Overrides Property ValidateKeywordControlCode() As CALNENIX.API.Core.ICode
            Get
                Return MyBase.ValidateKeywordControlCode
            End Get
            Set(ByVal Value As ICode)
                MyBase.ValidateKeywordControlCode = Value
                Me.ReadOnly("ValidationKeywordCode") = Not Utilities.StringsEqual(Me.ValidateKeywordControlCodeString, "SYSTEM_LIST")
                Me.Required("ValidationKeywordCode") = (SetupCompletedFlag AndAlso Utilities.StringsEqual(Me.ValidateKeywordControlCodeString, "SYSTEM_LIST"))
            End Set
        End Property


        ''' <summary>
        ''' State Machine
        ''' </summary>
        Public Overrides Property PrimaryAuthorMustBeMemberFlag() As Boolean
            Get
                Return MyBase.PrimaryAuthorMustBeMemberFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.PrimaryAuthorMustBeMemberFlag = Value
            End Set
        End Property


        ''' <summary>
        ''' State Machine
        ''' </summary>
        Public Overrides Property AllowWebAttachmentFlag() As Boolean
            Get
                Return MyBase.AllowWebAttachmentFlag
            End Get
            Set(ByVal Value As Boolean)
                MyBase.AllowWebAttachmentFlag = Value
                ' Clearing the flag zeroes both limits so the attachment checks in Validate, which
                ' fail on any positive limit without attachments, pass.
                If Not AllowWebAttachmentFlag Then
                    MinAttachments = 0
                    MaxAttachments = 0
                End If
            End Set
        End Property


        ''' <summary>
        ''' Business rule that evaluates whether the submission type is available in terms of time/date
        ''' </summary>
        Public Overrides ReadOnly Property IsSubmissionTypeActive() As Boolean
            Get
                ' Dates are compared without time, and both ends are inclusive. An end date of
                ' Date.MinValue means open-ended. Example: start 1 Mar, end 31 Mar and today 31
                ' Mar gives active. Reading this property also raises the closed issue as a side
                ' effect.
                Dim blnIsActive As Boolean = (SubmissionTypeStartDate <= App.ServerDateTime.Date AndAlso SetupCompletedFlag AndAlso (SubmissionTypeEndDate = Date.MinValue OrElse SubmissionTypeEndDate >= App.ServerDateTime.Date))
                SubmissionNotAllowed.Assert(Not blnIsActive, Me, "Submission Type is closed.")
                Return blnIsActive
            End Get
        End Property


        ''' <summary>
        ''' Business rule that evaluates whether we are allowed to submit to a particular submission type in terms of time/date and submission quantities.
        ''' </summary>
        Public Overrides ReadOnly Property IsSubmissionAllowed() As Boolean
            Get
                ' When the type is not active, the getter falls through and returns the Boolean
                ' default False, so only the closed issue is raised.
                If Me.IsSubmissionTypeActive Then
                    ' MaxSubmissions = 0 means no limit. TotalSubmissions excludes drafts.
                    Dim blnIsAllowed As Boolean = ((MaxSubmissions = 0 OrElse TotalSubmissions < MaxSubmissions))
                    SubmissionNotAllowed.Assert(Not blnIsAllowed, Me, "The maximum number of allowed submissions already reached.")
                    Return blnIsAllowed
                End If
            End Get
        End Property


        ''' <summary>
        ''' Business rule that evaluates whether we are allowed to submit to a particular submission type via the web in terms of time/date and submission quantities.
        ''' </summary>
        Public Overrides ReadOnly Property IsWebSubmissionAllowed() As Boolean
            Get
                ' The web window is checked only after the general window and quota pass. As
                ' above, a Date.MinValue end date leaves it open-ended.
                If Me.IsSubmissionAllowed Then
                    Dim blnIsWebSubmissionAllowed As Boolean = (WebSubmittalStartDate <= App.ServerDateTime.Date AndAlso (WebSubmittalEndDate = Date.MinValue OrElse WebSubmittalEndDate >= App.ServerDateTime.Date))
                    SubmissionNotAllowed.Assert(Not blnIsWebSubmissionAllowed, Me, "Online submission is closed at this time.")
                    Return blnIsWebSubmissionAllowed
                End If
            End Get
        End Property


        ''' <summary>
        ''' The total # of submissions for this Abstract Call Submission Type,
        ''' </summary>
        Private _TotalSubmissions As Long = -1

        ''' <summary>
        ''' -1 means not counted. A value still at -1 after counting means that count's query failed
        ''' or returned no table.
        ''' </summary>
        Private _TotalCallStructureFinalistSubmissions As Long = -1

        Private _TotalSubmissionTypeAcceptedSubmissions As Long = -1

        Private _TotalSubmissionsNeedStaffAction As Long = -1

        Private _TotalSubmissionsUnassigned As Long = -1

        Private _TotalSubmissionsAwaitingFinalDecision As Long = -1

        Private _HasCalculated As Boolean = False

        Private _StaffNamesRoles As String = Nothing


        ''' <summary>
        ''' The total # of all submissions for this Abstract Call Submission Type
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubmissions() As Long
            Get

                ' The first read of any count runs all six count queries and the staff lookup in
                ' one pass. Later reads return the cached values for as long as _HasCalculated
                ' stays True.
                SetAllSubmissionTypeCounts()

                Return _TotalSubmissions

            End Get
        End Property


        ''' <summary>
        ''' The total # of submissions for this Abstract Call Submission Type that exceed the allowable process in this Call structure, that need evaluation and finalizing.
        ''' </summary>
        Public Overrides ReadOnly Property TotalCallStructureFinalistSubmissions() As Long
            Get

                SetAllSubmissionTypeCounts()

                Return _TotalCallStructureFinalistSubmissions

            End Get
        End Property


        ''' <summary>
        ''' The total # of submissions for this Abstract Call Submission Type that are accepted
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubmissionTypeAcceptedSubmissions() As Long
            Get

                SetAllSubmissionTypeCounts()

                Return _TotalSubmissionTypeAcceptedSubmissions

            End Get
        End Property


        ''' <summary>
        ''' The total # of submissions for this Abstract Call Submission Type that needs staff action
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubmissionsNeedStaffAction() As Long
            Get

                SetAllSubmissionTypeCounts()

                Return _TotalSubmissionsNeedStaffAction

            End Get
        End Property


        ''' <summary>
        ''' The total # of submissions for this Abstract Call Submission Type that are currently unassigned, and require a reviewer invitation to be sent.
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubmissionsUnassigned() As Long
            Get

                SetAllSubmissionTypeCounts()

                Return _TotalSubmissionsUnassigned

            End Get
        End Property


        ''' <summary>
        ''' The total # of submissions for this Abstract Call Submission Type that are awaiting final decision
        ''' </summary>
        Public Overrides ReadOnly Property TotalSubmissionsAwaitingFinalDecision() As Long
            Get

                SetAllSubmissionTypeCounts()

                Return _TotalSubmissionsAwaitingFinalDecision

            End Get
        End Property


        ''' <summary>
        ''' True if this object can be safely deleted, i.e. it has no children or dependents
        ''' </summary>
        Public Overrides ReadOnly Property CanDelete() As Boolean
            Get

                Dim blnDelete As Boolean = True

                'if the object is new then we can always delete it from memory.
                If Me.IsNewObjectFlag Then Return True

                ' When the parent call has already run its own delete check, its answer decides
                ' and none of the per-type checks below run.
                If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is IAbstractCall Then
                    Dim AbstractCallInfo As IAbstractCall
                    AbstractCallInfo = Me.ParentObject

                    If AbstractCallInfo.IsCalledCanDelete Then
                        Return AbstractCallInfo.IsCanDelete
                    End If
                End If

                ' Any submission row, draft or not, blocks deletion and raises CannotDeleteIssue.
                blnDelete = Not IsSubmissionExist()
                CannotDeleteIssue.Assert(Not blnDelete, Me)

                If blnDelete Then

                    ' The details issue is asserted only once. While it stays unanswered, every
                    ' later call returns False.
                    If Not Me.ValidationIssues.Contains(DetailsExistIssue.GetKey(Me)) Then
                        DetailsExistIssue.Assert(IsDetailExists, Me)
                    End If

                    Dim oIssue As IIssue
                    If Me.ValidationIssues.Contains(DetailsExistIssue.GetKey(Me)) Then
                        oIssue = Me.ValidationIssues.Item(DetailsExistIssue.GetKey(Me))
                        If Not oIssue Is Nothing Then
                            ' A response removes the issue, so only a Delete response allows
                            ' removal. Any other response blocks deletion for this call, and the
                            ' next call asserts the issue afresh.
                            If oIssue.Responded Then
                                'See if the response is they just want us to delete it.
                                blnDelete = (oIssue.Response.StandardResponseValue = StandardResponseEnum.Delete)
                                ' since there is no validation, removing the validation issues and keep the submission type active
                                Me.ValidationIssues.Remove(oIssue)
                            Else
                                blnDelete = False
                            End If
                        End If
                    End If
                End If

                Return blnDelete

            End Get
        End Property


        ''' <summary>
        ''' Get the list of staff member and the role
        ''' </summary>
        Public Overrides ReadOnly Property StaffNamesAndRoles() As String
            Get

                SetAllSubmissionTypeCounts()

                Return Me._StaffNamesRoles

            End Get
        End Property


        ''' <summary>
        ''' State Machine Controls for initial properties of object when a new record is created/filled.
        ''' </summary>
        Protected Overrides Sub BuildRow()
            ' New records start as REVIEWER with DOUBLE_BLIND. SetupCompletedFlag is locked
            ' because only CheckSetupCompleted sets it.
            MyBase.BuildRow()

            ReviewTypeCode = ReviewTypeCode.List("REVIEWER").ToCodeObject
            ReviewBlindRuleCode = ReviewBlindRuleCode.List("DOUBLE_BLIND").ToCodeObject
            Me.ReadOnly("SetupCompletedFlag") = True
            SetRequiredFields(SetupCompletedFlag)

            Me.ReadOnly("ValidationTopicCode") = Not Utilities.StringsEqual(Me.ValidateTopicControlCodeString, "SYSTEM_LIST")
            Me.ReadOnly("ValidationKeywordCode") = Not Utilities.StringsEqual(Me.ValidateKeywordControlCodeString, "SYSTEM_LIST")

        End Sub


        ''' <summary>
        ''' Set default values
        ''' </summary>
        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            If Not Me.AbstractCallInfo Is Nothing Then
                ' This goes through the SubmissionTypeStartDate setter, so the web submittal start
                ' date also takes the call start date.
                SubmissionTypeStartDate = AbstractCallInfo.CallStartDate
            End If
        End Sub


        ''' <summary>
        ''' Upon retrieval of the record set the new start date
        ''' </summary>
        Public Overrides Sub OnFillComplete()
            ' Notifications are switched off while the review type and blind rule are forced to
            ' REVIEWER and DOUBLE_BLIND on every load, replacing the stored codes.
            Me.DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()

            ReviewTypeCode = ReviewTypeCode.List("REVIEWER").ToCodeObject
            ReviewBlindRuleCode = ReviewBlindRuleCode.List("DOUBLE_BLIND").ToCodeObject
            Me.ReadOnly("SetupCompletedFlag") = True
            SetRequiredFields(SetupCompletedFlag)
            Me.DisableNotifyPropertyChange = False
        End Sub


        ''' <summary>
        ''' Perform Validation for the object.
        ''' </summary>
        Public Overrides Sub Validate()
            ' CheckSetupCompleted runs first so the SetupCompletedFlag and the Required flags it
            ' sets match the current values before the base validation runs.
            Dim blnError As Boolean

            CheckSetupCompleted()

            MyBase.Validate()

            SetupInCompleteIssue.Assert(Not SetupCompletedFlag, Me)
            ' This applies only to a new object whose AbstractCallCode is set but does not resolve
            ' to a loaded call.
            InvalidAbstractCallIssue.Assert(Me.IsNewObjectFlag() AndAlso AbstractCallCode.Length > 0 AndAlso AbstractCallInfo Is Nothing, Me)

            blnError = (Not AllowWebAttachmentFlag AndAlso MinAttachments > 0)
            InvalidAttachmentsIssue.Assert(blnError, Me, "MinAttachments")

            blnError = (Not AllowWebAttachmentFlag AndAlso MaxAttachments > 0)
            InvalidAttachmentsIssue.Assert(blnError, Me, "MaxAttachments")

            ' Zero on either side means no bound. Min 3 with Max 2 is an error; Min 3 with Max 0
            ' passes.
            blnError = (MinAttachments > 0 AndAlso MaxAttachments > 0 AndAlso MinAttachments > MaxAttachments)
            InvalidAttachmentsIssue.Assert(blnError, Me, "MinAttachments > MaxAttachments")

            If (ObjectState = Enumerations.BusinessObjectState.SetupComplete) Then
                ' This runs only in the SetupComplete state. The default cap may not be lowered
                ' below the number of distinct reviewers who already hold accepted or completed
                ' assignments. Example: 5 such reviewers and a cap of 4 is an error; a cap of 0
                ' skips the check.
                blnError = (DefaultMaxReviewerAssignments > 0 AndAlso DefaultMaxReviewerAssignments < MaximumReviewerAssignments())
                InvalidAssignmentsIssue.Assert(blnError, Me, "ReviewerAssignments")
            End If

            If (ObjectState = Enumerations.BusinessObjectState.SetupComplete) Then
                ' This is the same rule for open assignments, counting only reviewers with an
                ' ACCEPTED assignment.
                blnError = (DefaultMaxReviewerOpenAssignments > 0 AndAlso DefaultMaxReviewerOpenAssignments < MaximumOpenReviewerAssignments())
                InvalidAssignmentsIssue.Assert(blnError, Me, "OpenReviewerAssignments")
            End If

            ValidateDates()

            'populate review process events
            If Me.ValidationIssues.ErrorCount = 0 Then
                ' Review process events are regenerated only when no error was raised by the
                ' checks above, including the date checks. An invalid object keeps its previous
                ' events.
                SetReviewProcessEvents()
            End If
        End Sub


        ''' <summary>
        ''' decide whether to add the review process events records
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CanAddReviewProcessEvents() As Boolean

            'If the review type is not yet defined we return false, since
            'the review process events are defined by review type.

            If (String.IsNullOrEmpty(Me.ReviewTypeCodeString)) Then
                ' Returns False with no review type, once any submission exists, or when nothing
                ' relevant changed. The submission check comes before the change check, so a type
                ' with submissions keeps its process even if the review type or stage flags
                ' change. A CopySource object also regenerates its events.
                Return False
            End If

            'if there is a submission then there is nothing to do here.
            If (Me.AbstractSubmissions.Count > 0) Then
                Return False
            End If

            ' we want to generate the review process events whenever the review type, 
            ' staff review or finalist flag changes
            If Me.IsPropertyValueChanged("ReviewTypeCodeString") OrElse _
            Me.IsPropertyValueChanged("StaffReviewStageFlag") OrElse _
            Me.IsPropertyValueChanged("FinalistStageFlag") OrElse _
            Me.IsPropertyValueChanged("DefaultMinReqReviewersPerSubmission") Then
                Return True
            End If

            'If the object is new it's review process event collection will be empty
            'any way. If it's being copied then the review prcoess events will be copied
            'in the ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS table
            If (Me.ObjectState = Enumerations.BusinessObjectState.CopySource) Then Return True

        End Function

        ''' <summary>
        ''' generates the review process events records in the collection (based on review type).
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub SetReviewProcessEvents()

            ' Existing events are removed before regeneration so rows from the base table are
            ' never appended to an earlier set.
            Dim blnAdd As Boolean

            If (CanAddReviewProcessEvents()) Then
                blnAdd = True
                ' Clear out the previous review process events
                Me.AbstractCallSubmissionTypeReviewProcessList.RemoveAll()
            End If

            If (blnAdd = True) Then

                Dim objAbsCallSubmissionTypeReviewProcess As IAbstractCallSubmissionTypeReviewProcess
                Dim objDataTable As DataTable
                Dim objReviewProcessEventRow As DataRow

                objDataTable = GetBaseReviewProcessEvents(Me.ReviewTypeCodeString, StaffReviewStageFlag, DefaultMinReqReviewersPerSubmission, FinalistStageFlag)

                ' Columns read without a DBNull check must be non-null in the base table, because
                ' CType on DBNull throws InvalidCastException.
                For Each objReviewProcessEventRow In objDataTable.Rows

                    objAbsCallSubmissionTypeReviewProcess = Me.AbstractCallSubmissionTypeReviewProcessList.AddNew

                    objAbsCallSubmissionTypeReviewProcess.OrganizationId = Me.OrganizationId
                    objAbsCallSubmissionTypeReviewProcess.OrganizationUnitId = Me.OrganizationUnitId
                    objAbsCallSubmissionTypeReviewProcess.AbstractCallCode = Me.AbstractCallCode
                    objAbsCallSubmissionTypeReviewProcess.SubmissionTypeCode = Me.SubmissionTypeCodeString


                    ' Only the Code of the existing code object is set; the object itself is not
                    ' replaced.
                    objAbsCallSubmissionTypeReviewProcess.ReviewProcessEventCode.Code = CType(objReviewProcessEventRow("REVIEW_PROCESS_EVENT_CODE"), String)
                    objAbsCallSubmissionTypeReviewProcess.ReviewProcessSequence = CType(objReviewProcessEventRow("REVIEW_PROCESS_SEQ"), Integer)
                    objAbsCallSubmissionTypeReviewProcess.RequiresMinimumReviewersInvitedFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("REQUIRES_MIN_REVIEWERS_INVITED_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.RequiresMinimumReviewersAcceptedFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("REQUIRES_MIN_REVIEWERS_ACCEPTED_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.RequiresMinimumReviewsCompletedFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("REQUIRES_MIN_REVIEWS_COMPLETED_FLAG"), String))

                    If (objReviewProcessEventRow("RESULTING_EXTERNAL_STATUS_CODE") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.ResultingExternalStatusCode.Code = CType(objReviewProcessEventRow("RESULTING_EXTERNAL_STATUS_CODE"), String)
                    End If

                    If (objReviewProcessEventRow("RESULTING_INTERNAL_STATUS_CODE") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.ResultingInternalStatusCode.Code = CType(objReviewProcessEventRow("RESULTING_INTERNAL_STATUS_CODE"), String)
                    End If

                    objAbsCallSubmissionTypeReviewProcess.ResultingAssignmentStatusCode.Code = CType(objReviewProcessEventRow("RESULTING_ASSIGNMENT_STATUS_CODE"), String)

                    objAbsCallSubmissionTypeReviewProcess.RequiresStaffActionFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("REQUIRES_STAFF_ACTION_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.AuthorCanEditFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("AUTHOR_CAN_EDIT_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.NotifyAuthorFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("NOTIFY_AUTHOR_FLAG"), String))

                    If (objReviewProcessEventRow("AUTHOR_NTS_NOTIFICATION_ID") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.AuthorNotificationServiceNotificationId = CType(objReviewProcessEventRow("AUTHOR_NTS_NOTIFICATION_ID"), Long)
                    End If

                    If (objReviewProcessEventRow("AUTHOR_NOTIFICATION_EMAIL_BODY") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.AuthorNotificationEmailBody = CType(objReviewProcessEventRow("AUTHOR_NOTIFICATION_EMAIL_BODY"), String)
                    End If

                    objAbsCallSubmissionTypeReviewProcess.NotifyReviewerFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("NOTIFY_REVIEWER_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.NotifyStaffFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("NOTIFY_STAFF_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.CreateAuthorCustomerActivityFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("CREATE_AUTHOR_CUS_ACTIVITY_FLAG"), String))

                    If (objReviewProcessEventRow("EVENT_CAPTION_TEXT") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.EventCaptionText = CType(objReviewProcessEventRow("EVENT_CAPTION_TEXT"), String)
                    End If

                    If (objReviewProcessEventRow("EVENT_EXPLANATION_TEXT") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.EventExplanationText = CType(objReviewProcessEventRow("EVENT_EXPLANATION_TEXT"), String)
                    End If

                    If (objReviewProcessEventRow("COMMENTS") IsNot DBNull.Value) Then
                        objAbsCallSubmissionTypeReviewProcess.Comments = CType(objReviewProcessEventRow("COMMENTS"), String)
                    End If


                    objAbsCallSubmissionTypeReviewProcess.FinalistFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("FINALIST_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.AcceptedFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("ACCEPTED_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.FinalReviewCompletedFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("FINAL_REVIEW_COMPLETED_FLAG"), String))
                    objAbsCallSubmissionTypeReviewProcess.FinalDecisionFlag = ConvertFlagToBoolean(CType(objReviewProcessEventRow("FINAL_DECISION_FLAG"), String))

                Next
            End If

        End Sub


        ''' <summary>
        ''' Get the base review process events based on the review type
        ''' </summary>
        ''' <param name="ReviewType"></param>
        ''' <remarks></remarks>
        Private Function GetBaseReviewProcessEvents(ByVal ReviewType As String, ByVal StaffReviewStageFlag As Boolean, ByVal RequireMultipleReviewers As Integer, ByVal FinalistStageFlag As Boolean) As DataTable
            ' Returns the base rows for the review type that match this type's staff-review,
            ' multiple-reviewer and finalist settings, within the current organisation and unit.
            Dim dsResults As DataSet
            Dim requests As CALNENIX.DataAccess.RequestSet
            Dim sqlRequest As CALNENIX.DataAccess.SimpleRequest
            Dim strSQL As New System.Text.StringBuilder

            ' Get Abstract Call Submission Type Review Process Events based on review type.
            strSQL.Append("Select * from ABS_REVIEW_PROCESS_BASE where ")
            strSQL.Append("Review_Type_Code = '")
            ' Single quotes are doubled because the values are concatenated into the SQL text
            ' rather than passed as parameters.
            strSQL.Append(Replace(ReviewType, "'", "''"))
            strSQL.Append("' and ")

            ' Each stage filter excludes only the opposite literal, so a base row whose code is
            ' neither 'Y' nor 'N' matches both settings. With the flag on, rows marked 'N' are
            ' dropped; with it off, rows marked 'Y' are dropped.
            If (StaffReviewStageFlag) Then
                strSQL.Append("Staff_Review_Stage_Code <> 'N' and ")
            Else
                strSQL.Append("Staff_Review_Stage_Code <> 'Y' and ")
            End If

            ' More than one required reviewer selects the multiple-reviewer rows. For example,
            ' DefaultMinReqReviewersPerSubmission = 2 drops 'N' rows, while 1 or 0 drops 'Y' rows.
            If (RequireMultipleReviewers > 1) Then
                strSQL.Append("Req_Multiple_Reviewers_Code <> 'N' and ")
            Else
                strSQL.Append("Req_Multiple_Reviewers_Code <> 'Y' and ")
            End If

            If (FinalistStageFlag) Then
                ' The word "and" here has no trailing space, so the leading space in the next
                ' fragment is what keeps it apart from ORG_ID; removing that space breaks the
                ' generated SQL.
                strSQL.Append("Finalist_Stage_Code <> 'N' and")
            Else
                strSQL.Append("Finalist_Stage_Code <> 'Y' and")
            End If

            strSQL.Append(" ORG_ID = '")
            ' Organisation and unit come from BusinessContext here, not from this object's
            ' OrganizationId and OrganizationUnitId.
            strSQL.Append(Replace(Me.BusinessContext.OrgId, "'", "''"))
            strSQL.Append("' and ORG_UNIT_ID = '")
            strSQL.Append(Replace(Me.BusinessContext.OrgUnitId, "'", "''"))
            strSQL.Append("'")

            requests = New CALNENIX.DataAccess.RequestSet()
            sqlRequest = New CALNENIX.DataAccess.SimpleRequest("Base Review Process Events", strSQL.ToString)
            requests.Add(sqlRequest)

            dsResults = GetDataSet(requests)

            ' Only one request is sent, so its result is the first table.
            Return dsResults.Tables(0)
        End Function


        ''' <summary>
        ''' Converts flag to boolean
        ''' </summary>
        ''' <param name="strFlag"></param>
        ''' <returns>boolean value</returns>
        ''' <remarks></remarks>
        Private Function ConvertFlagToBoolean(ByVal strFlag As String) As Boolean
            ' Only an exact uppercase "Y" gives True. "y", "N", an empty string and Nothing all
            ' give False.
            Dim blnFlag As Boolean
            If strFlag = "Y" Then
                blnFlag = True
            End If
            Return blnFlag
        End Function


        ''' <summary>
        ''' Gets the list of the Previously Created Authors Validation stored procedures from the database.
        ''' </summary>
        ''' <returns>DataTable</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetAuthorValidationStoredProcedureList() As DataTable

            Dim requests As New CALNENIX.DataAccess.RequestSet
            Dim request As CALNENIX.DataAccess.SimpleRequest
            Dim strSQL As String

            ' Get all user defined stored prcedures related with Author Validation
            strSQL = "SELECT Name FROM sysobjects (nolock) WHERE type = 'P' AND name like 'usp_Abs_Author_Rule%' Order By Name"

            ' Lists stored procedures whose names start with usp_Abs_Author_Rule, sorted by name.
            request = New CALNENIX.DataAccess.SimpleRequest("Author Validation Stored Procedure List", strSQL)
            requests.Add(request)

            Return GetDataSet(requests).Tables(0)

        End Function


#Region "SISC-4182 Assign Reviewers Manual changes"


        ''' <summary>
        ''' AbsCallSubTypeReviewerIds is passed through as one string and is not split or checked
        ''' here. The result is True only when the procedure call reports success.
        ''' </summary>
        Public Overrides Function InactivateReviewersFromSubTypeAssignment(ByVal AbsCallSubTypeReviewerIds As String, ByVal CancelCurrentReviewAssignments As Boolean, ByVal InactivationReason As String, ByVal Comments As String) As Boolean
            Dim blnStatus As Boolean = True
            'Execute Inactivate SP and return True or False
            blnStatus = ExecuteSPPerformActionOnSubmissionTypeReviewers("INACTIVATE", CancelCurrentReviewAssignments, AbsCallSubTypeReviewerIds, InactivationReason, Comments)
            Return blnStatus
        End Function

        ''' <summary>
        ''' Declining never cancels current review assignments.
        ''' </summary>
        Public Overrides Function DeclineReviewersFromSubTypeAssignment(ByVal AbsCallSubTypeReviewerIds As String, ByVal DeclineReason As String, ByVal Comments As String) As Boolean
            Dim blnStatus As Boolean = True
            'Execute Decline SP and return True or False
            blnStatus = ExecuteSPPerformActionOnSubmissionTypeReviewers("DECLINE", False, AbsCallSubTypeReviewerIds, DeclineReason, Comments)
            Return blnStatus
        End Function

        ''' <summary>
        ''' Unlike the other actions, the cancel flag comes before the id list in this signature.
        ''' </summary>
        Public Overrides Function WithdrawReviewersFromSubTypeAssignment(ByVal CancelCurrentReviewAssignments As Boolean, ByVal AbsCallSubTypeReviewerIds As String, ByVal WithdrawalReason As String, ByVal Comments As String) As Boolean
            Dim blnStatus As Boolean = True
            'Execute Withdraw SP and return True or False
            blnStatus = ExecuteSPPerformActionOnSubmissionTypeReviewers("WITHDRAW", CancelCurrentReviewAssignments, AbsCallSubTypeReviewerIds, WithdrawalReason, Comments)
            Return blnStatus
        End Function

        ''' <summary>
        ''' Reactivation passes no reason or comments, and it never cancels assignments.
        ''' </summary>
        Public Overrides Function ReactivateReviewersFromSubTypeAssignment(ByVal AbsCallSubTypeReviewerIds As String) As Boolean
            Dim blnStatus As Boolean = True
            'Execute ReSetup SP and return True or False
            blnStatus = ExecuteSPPerformActionOnSubmissionTypeReviewers("REACTIVATE", False, AbsCallSubTypeReviewerIds, String.Empty, String.Empty)
            Return blnStatus
        End Function

        ''' <summary>
        ''' A single stored procedure serves all four actions, selected by ActionType. The return
        ''' value reflects only qr.Success. The output error number and message are not read back
        ''' into the result.
        ''' </summary>
        Private Function ExecuteSPPerformActionOnSubmissionTypeReviewers(ByVal ActionType As String, ByVal CancelCurrentReviewAssignments As Boolean, ByVal ReviewersIds As String, ByVal Reason As String, ByVal Comments As String) As Boolean
            Dim blnReturn As Boolean = True
            Dim intErrorNo As Integer
            Dim strErrorMsg As String = String.Empty
            Dim Request As CALNENIX.SqlObjects.IStoredProcedureRequest = Nothing
            Dim qr As CALNENIX.SqlObjects.IQueryResult = Nothing
            ' The procedure takes the cancel option as "Y" or "N", not as a Boolean.
            Dim strCancelCurrentReviewAssignments As String = "N"

            If CancelCurrentReviewAssignments = True Then
                strCancelCurrentReviewAssignments = "Y"
            End If

            Request = New CALNENIX.SqlObjects.StoredProcedureRequest("usp_Abs_PerformActionOnSubmissionTypeReviewers")

            With Request.InvocationParameters
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@action_type", ActionType))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@abs_call_code", Me.AbstractCallCode))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@submission_type_code", Me.SubmissionTypeCodeString))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@CancelCurrentReviewAssignments", strCancelCurrentReviewAssignments))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@abs_call_submission_type_reviewer_ids", ReviewersIds))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@Reason", Reason))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@Comments", Comments))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@op_ErrorNo", intErrorNo, ParameterDirection.Output))
                .Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("@op_ErrorMessage", strErrorMsg, ParameterDirection.Output))
            End With

            qr = App.Execute(New CALNENIX.SqlObjects.QueryRequest(Request))

            If qr.Success = False Then blnReturn = False

            Return blnReturn
        End Function

#End Region


        ''' <summary>
        ''' Gets values for all the counts from above in a single call and initializes
        ''' the module level counters. These calculated values are then used until this
        ''' object is invalidated by DB update, fill or validation steps, at which ponit
        ''' the counters are reset to -1 so that we know to recount
        ''' </summary>
        Private Sub SetAllSubmissionTypeCounts()

            ' All six counts and the staff names are fetched together, so any one getter fills
            ' every field and sets _HasCalculated.
            If (_HasCalculated) Then Return

            Dim oRequests As New SqlObjects.QueryRequestCollection
            Dim oSelect As SqlObjects.SelectRequest
            Dim ht As New Hashtable
            ' Three slots are allocated but only two are used. The value and the operator code are
            ' paired so the filter reads EXTERNAL_STATUS_CODE not equal to DRAFT.
            Dim FilterValues(2) As String

            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)

            ' Get the total # of all submissions for this Abstract Call Submission COType.
            FilterValues(0) = "DRAFT"
            FilterValues(1) = CStr(SqlObjects.QueryOperatorType.NotEqualTo)
            ht.Add("EXTERNAL_STATUS_CODE", FilterValues)
            oSelect = AbstractCommon.GetRecordsCountRequest("ABS_SUBMISSION", "ABS_SUBMISSION_ID", ht)
            ' Results are matched by table name below, not by position. Each Name set here must
            ' stay identical to its Case label.
            oSelect.Name = "TotalSubmissions"
            oRequests.Add(New SqlObjects.QueryRequest(oSelect))
            ' The same Hashtable is reused for every request, and Hashtable.Add throws on a
            ' duplicate key, so it must be cleared before the next set of keys is added.
            ht.Clear()

            '  Get the total # of all submissions for this Abstract Call Submission Type that exceed the allowable process in this Call structure, that need evaluation and finalizing.
            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            ht.Add("FINALIST_FLAG", "Y")
            oSelect = AbstractCommon.GetRecordsCountRequest("ABS_SUBMISSION", "ABS_SUBMISSION_ID", ht)
            oSelect.Name = "TotalCallStructureFinalistSubmissions"
            oRequests.Add(New SqlObjects.QueryRequest(oSelect))
            ht.Clear()

            ' Get the total # of submissions for this Abstract Call Submission COType that are accepted.
            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            ht.Add("ACCEPTED_FLAG", "Y")
            oSelect = AbstractCommon.GetRecordsCountRequest("ABS_SUBMISSION", "ABS_SUBMISSION_ID", ht)
            oSelect.Name = "TotalSubmissionTypeAcceptedSubmissions"
            oRequests.Add(New SqlObjects.QueryRequest(oSelect))
            ht.Clear()

            ' Get the total # of all submissions for this Abstract Call Submission COType that needs staff action.
            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            ht.Add("REQUIRES_STAFF_ACTION_FLAG", "Y")
            oSelect = AbstractCommon.GetRecordsCountRequest("ABS_SUBMISSION", "ABS_SUBMISSION_ID", ht)
            oSelect.Name = "TotalSubmissionsNeedStaffAction"
            oRequests.Add(New SqlObjects.QueryRequest(oSelect))
            ht.Clear()

            'Get the total # of submissions for this Abstract Call Submission Type that are currently unassigned, and require a reviewer invitation to be sent.
            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            ht.Add("INTERNAL_STATUS_CODE", "NEED_REVIEWER_INVITE")
            oSelect = AbstractCommon.GetRecordsCountRequest("ABS_SUBMISSION", "ABS_SUBMISSION_ID", ht)
            oSelect.Name = "TotalSubmissionsUnassigned"
            oRequests.Add(New SqlObjects.QueryRequest(oSelect))
            ht.Clear()

            'Get the total # of submissions for this Abstract Call Submission Type that are awaiting final decision
            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            ht.Add("INTERNAL_STATUS_CODE", "NEED_DECISION")
            oSelect = AbstractCommon.GetRecordsCountRequest("ABS_SUBMISSION", "ABS_SUBMISSION_ID", ht)
            oSelect.Name = "TotalSubmissionsAwaitingFinalDecision"
            oRequests.Add(New SqlObjects.QueryRequest(oSelect))
            ht.Clear()

            Dim oResults As SqlObjects.QueryResultCollection = App.Execute(oRequests)

            If Not oResults Is Nothing Then
                For i As Integer = 0 To oResults.Count - 1
                    Dim oResultItem As SqlObjects.IQueryResult = oResults(i)

                    If oResultItem.Success AndAlso _
                   Not oResultItem.DataSet Is Nothing AndAlso _
                   oResultItem.DataSet.Tables.Count > 0 Then
                        Select Case oResultItem.DataSet.Tables(0).TableName
                            Case "TotalSubmissions"
                                ' Rows(0).Item(0) is read directly, so the count request must
                                ' return one row with the count in its first column.
                                _TotalSubmissions = CType(oResultItem.DataSet.Tables(0).Rows(0).Item(0), Long)
                            Case "TotalCallStructureFinalistSubmissions"
                                _TotalCallStructureFinalistSubmissions = CType(oResultItem.DataSet.Tables(0).Rows(0).Item(0), Long)
                            Case "TotalSubmissionTypeAcceptedSubmissions"
                                _TotalSubmissionTypeAcceptedSubmissions = CType(oResultItem.DataSet.Tables(0).Rows(0).Item(0), Long)
                            Case "TotalSubmissionsNeedStaffAction"
                                _TotalSubmissionsNeedStaffAction = CType(oResultItem.DataSet.Tables(0).Rows(0).Item(0), Long)
                            Case "TotalSubmissionsUnassigned"
                                _TotalSubmissionsUnassigned = CType(oResultItem.DataSet.Tables(0).Rows(0).Item(0), Long)
                            Case "TotalSubmissionsAwaitingFinalDecision"
                                _TotalSubmissionsAwaitingFinalDecision = CType(oResultItem.DataSet.Tables(0).Rows(0).Item(0), Long)
                        End Select
                    End If

                    oResultItem = Nothing
                Next
            End If

            ' Staff names are loaded in the same pass so StaffNamesAndRoles shares the counts'
            ' cache flag.
            _StaffNamesRoles = AbstractCommon.GetStaffNamesAndRole(AbstractCallCode, SubmissionTypeCodeString)

            _HasCalculated = True

        End Sub


        ''' <summary>
        ''' This function will enable/disable fields.
        ''' </summary>
        Private Sub SetReadOnlyFields()
            Dim blnIsReadOnly As Boolean

            blnIsReadOnly = IsReviewerExist()
            Me.ReadOnly("ReviewTypeCode") = blnIsReadOnly
            Me.ReadOnly("ReviewerApprovedForCode") = blnIsReadOnly
            Me.ReadOnly("ReviewBlindRuleCode") = blnIsReadOnly

            blnIsReadOnly = IsSubmissionTopicExist()
            Me.ReadOnly("ValidateTopicControlCode") = blnIsReadOnly
            Me.ReadOnly("ValidationTopicCode") = Not (Utilities.StringsEqual(Me.ValidateTopicControlCodeString, "SYSTEM_LIST") AndAlso Not blnIsReadOnly)

            blnIsReadOnly = IsSubmissionKeyWordExist()
            Me.ReadOnly("ValidateKeywordControlCode") = blnIsReadOnly
            Me.ReadOnly("ValidationKeywordCode") = Not (Utilities.StringsEqual(Me.ValidateKeywordControlCodeString, "SYSTEM_LIST") AndAlso Not blnIsReadOnly)

            Me.ReadOnly("MaxSubmissions") = (MaxSubmissions < TotalSubmissionTypeAcceptedSubmissions)

        End Sub


        ''' <summary>
        ''' defines the required properties.
        ''' </summary>
        ''' <param name="SetupCompleted"></param>
        ''' <remarks></remarks>
        Private Sub SetRequiredFields(ByVal SetupCompleted As Boolean)

            ' The conditional rules at the end must match those in the ReviewTypeCode,
            ' ValidateTopicControlCode and ValidateKeywordControlCode setters, or the required
            ' state will depend on which ran last.
            Me.Required("Description") = SetupCompleted
            Me.Required("SubmissionTypeStartDate") = SetupCompleted
            Me.Required("ReviewBlindRuleCode") = SetupCompleted
            Me.Required("WebSubmittalStartDate") = SetupCompleted
            Me.Required("DefaultDaysToReview") = SetupCompleted
            Me.Required("DefaultMinReqReviewersPerSubmission") = SetupCompleted
            Me.Required("DefaultMaxReviewerAssignments") = SetupCompleted
            Me.Required("DefaultMaxReviewerOpenAssignments") = SetupCompleted
            ' SISC - 4019
            Me.Required("PrimaryAuthorMustBeMemberFlag") = SetupCompleted
            Me.Required("MaxSubmissions") = SetupCompleted
            Me.Required("MaxFinalistSubmissions") = SetupCompleted
            Me.Required("MaxAcceptedSubmissions") = SetupCompleted
            Me.Required("DefaultMaxSubmissionsPerAuthor") = SetupCompleted
            Me.Required("DefaultMaxAcceptedSubmissionsPerAuthor") = SetupCompleted
            Me.Required("AllowViewingByAllAuthorsFlag") = SetupCompleted
            Me.Required("MinAttachments") = SetupCompleted
            Me.Required("MaxAttachments") = SetupCompleted
            Me.Required("AllowWebAttachmentFlag") = SetupCompleted
            Me.Required("MaxFileSizeMB") = SetupCompleted
            Me.Required("ValidateTopicControlCode") = SetupCompleted
            Me.Required("ValidateKeywordControlCode") = SetupCompleted
            Me.Required("StaffReviewStageFlag") = SetupCompleted
            Me.Required("FinalistStageFlag") = SetupCompleted
            Me.Required("RequiresSeparateLeadReviewFlag") = SetupCompleted
            Me.Required("AllowSubmissionRequirementsFlag") = SetupCompleted

            'conditional required fields defined as XML attributes, need to be set as programatically here
            'in order to unify XML and programmatically set required fields
            Me.Required("ReviewerApprovedForCode") = (SetupCompleted AndAlso Utilities.StringsEqual(Me.ReviewTypeCodeString, "REVIEWER"))
            Me.Required("ValidationTopicCode") = SetupCompleted AndAlso Utilities.StringsEqual(Me.ValidateTopicControlCodeString, "SYSTEM_LIST")
            Me.Required("ValidationKeywordCode") = SetupCompleted AndAlso Utilities.StringsEqual(Me.ValidateKeywordControlCodeString, "SYSTEM_LIST")

        End Sub


        ''' <summary>
        ''' chekcs if setup is completed and update the SetupCompletedFlag and defines the required properties.
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub CheckSetupCompleted()
            ' Zero counts as filled for every numeric setting. A date counts as filled when it is
            ' not Date.MinValue.
            Dim blnSetupCompleted As Boolean = False
            If OrganizationId.Length > 0 AndAlso _
            OrganizationUnitId.Length > 0 AndAlso _
            AbstractCallCode.Length > 0 AndAlso _
            SubmissionTypeCodeString.Length > 0 AndAlso _
            Description.Length > 0 AndAlso _
            ReviewerApprovedForCodeString.Length > 0 AndAlso _
            SubmissionTypeStartDate <> Nothing AndAlso _
            ReviewTypeCodeString.Length > 0 AndAlso _
            ReviewBlindRuleCodeString.Length > 0 AndAlso _
            WebSubmittalStartDate <> Nothing AndAlso _
            DefaultDaysToReview >= 0 AndAlso _
            DefaultMinReqReviewersPerSubmission >= 0 AndAlso _
            DefaultMaxReviewerAssignments >= 0 AndAlso _
            DefaultMaxReviewerOpenAssignments >= 0 AndAlso _
            PrimaryAuthorMustBeMemberFlag.ToString.Length > 0 AndAlso _
            MaxSubmissions >= 0 AndAlso _
            MaxFinalistSubmissions >= 0 AndAlso _
            MaxAcceptedSubmissions >= 0 AndAlso _
            DefaultMaxSubmissionsPerAuthor >= 0 AndAlso _
            DefaultMaxAcceptedSubmissionsPerAuthor >= 0 AndAlso _
            AllowViewingByAllAuthorsFlag.ToString.Length > 0 AndAlso _
            MinAttachments >= 0 AndAlso _
            MaxAttachments >= 0 AndAlso _
            AllowWebAttachmentFlag.ToString.Length > 0 AndAlso _
            MaxFileSizeMB >= 0 AndAlso _
            ValidateTopicControlCodeString.Length > 0 AndAlso _
            ValidateKeywordControlCodeString.Length > 0 AndAlso _
            StaffReviewStageFlag.ToString.Length > 0 AndAlso _
            FinalistStageFlag.ToString.Length > 0 AndAlso _
            RequiresSeparateLeadReviewFlag.ToString.Length > 0 AndAlso _
            AllowSubmissionRequirementsFlag.ToString.Length > 0 Then
                blnSetupCompleted = True
            End If

            ' SetupCompletedFlag is kept read-only, so it is unlocked just long enough to assign
            ' the computed value and then locked again.
            Me.ReadOnly("SetupCompletedFlag") = False


            'setting the property, automatically triggers property change event after 
            'which we check the SetupCompletedFlag and then set the read only
            SetupCompletedFlag = blnSetupCompleted

            'now set the fields that we know should be editable
            SetRequiredFields(SetupCompletedFlag)

            'then set read only
            Me.ReadOnly("SetupCompletedFlag") = True
        End Sub


        ''' <summary>
        ''' Validates date 
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub ValidateDates()

            ' Each check is skipped when either date is unset (Date.MinValue), so a blank date
            ' never raises an issue. Example: web end 15 May with call end 10 May fails the call
            ' end check.
            Dim blnError As Boolean
            Dim dteMaxSubmissionDate As Date

            'SubmissionTypeEndDate cannot be less then the SubmissionTypeStartDate
            blnError = ((SubmissionTypeStartDate <> Nothing) AndAlso _
            (SubmissionTypeEndDate <> Nothing) AndAlso _
            (SubmissionTypeEndDate < SubmissionTypeStartDate))
            InvalidCallDateIssue.Assert(blnError, Me, "SubmissionTypeEndDate < SubmissionTypeStartDate")


            'WebSubmittalEndDate cannot be less then the WebSubmittalStartDate
            blnError = ((WebSubmittalStartDate <> Nothing) AndAlso _
            (WebSubmittalEndDate <> Nothing) AndAlso _
            (WebSubmittalEndDate < WebSubmittalStartDate))
            InvalidCallDateIssue.Assert(blnError, Me, "WebSubmittalEndDate < WebSubmittalStartDate")


            'WebSubmittalStartDate cannot be less then the abstract CallStartDate
            blnError = ((WebSubmittalStartDate <> Nothing) AndAlso _
            (Not AbstractCallInfo Is Nothing) AndAlso _
            (WebSubmittalStartDate < AbstractCallInfo.CallStartDate))
            InvalidCallDateIssue.Assert(blnError, Me, "WebSubmittalStartDate < CallStartDate")


            'WebSubmittalEndDate cannot be greater then the abstract call EndDate
            blnError = ((WebSubmittalEndDate <> Nothing) AndAlso _
            (Not AbstractCallInfo Is Nothing) AndAlso _
            (AbstractCallInfo.CallEndDate <> Nothing) AndAlso _
            (WebSubmittalEndDate > AbstractCallInfo.CallEndDate))
            InvalidCallDateIssue.Assert(blnError, Me, "WebSubmittalEndDate > CallEndDate")


            'FinalReviewDate cannot be less then the WebSubmittalEndDate
            blnError = ((FinalReviewDate <> Nothing) AndAlso _
            (WebSubmittalEndDate <> Nothing) AndAlso _
            (FinalReviewDate < WebSubmittalEndDate))
            InvalidCallDateIssue.Assert(blnError, Me, "FinalReviewDate < WebSubmittalEndDate")

            'AnnouncementDate cannot be less then the FinalReviewDate
            blnError = ((FinalReviewDate <> Nothing) AndAlso _
            (AnnouncementDate <> Nothing) AndAlso _
            (AnnouncementDate < FinalReviewDate))
            InvalidCallDateIssue.Assert(blnError, Me, "AnnouncementDate < FinalReviewDate")

            'SubmissionTypeEndDate cannot be less then the MaxSubmissionDate
            If (ObjectState = Enumerations.BusinessObjectState.SetupComplete) Then
                ' This runs only in the SetupComplete state. The end date may not fall before the
                ' stored submission date this lookup returns.
                dteMaxSubmissionDate = GetMaxSubmissionDate()

                blnError = ((SubmissionTypeEndDate <> Nothing) AndAlso _
                (dteMaxSubmissionDate <> Nothing) AndAlso _
                (SubmissionTypeEndDate < dteMaxSubmissionDate))
                InvalidCallDateIssue.Assert(blnError, Me, "SubmissionTypeEndDate < MaxSubmissionDate")
            End If

        End Sub


        ''' <summary>
        ''' Gets MaxSubmissionDate
        ''' </summary>
        ''' <returns>Date</returns>
        ''' <remarks></remarks>
        Private Function GetMaxSubmissionDate() As Date
            Dim ht As New Hashtable

            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)

            ' With no matching submission, Date.MinValue is returned, which the caller treats as
            ' unset and skips the check.
            Return AbstractCommon.GetColumnValue("ABS_SUBMISSION", "SUBMISSION_DATE", False, ht, Date.MinValue)
        End Function


        ''' <summary>
        ''' Checks whether the record exists or not in ABS_CALL_SUBMISSION_TYPE_REVIEWER table
        ''' </summary>
        ''' <returns>boolean value</returns>
        ''' <remarks></remarks>
        Private Function IsReviewerExist() As Boolean
            Dim oHs As New Hashtable

            oHs.Add("ORG_ID", OrganizationId)
            oHs.Add("ORG_UNIT_ID", OrganizationUnitId)
            oHs.Add("ABS_CALL_CODE", AbstractCallCode)
            oHs.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)

            Return AbstractCommon.IsRecordExists("ABS_CALL_SUBMISSION_TYPE_REVIEWER", oHs, Nothing)
        End Function


        ''' <summary>
        ''' Checks if the Topic related to submission of the submissiontype
        ''' </summary>
        ''' <returns>boolean value</returns>
        ''' <remarks></remarks>
        Private Function IsSubmissionTopicExist() As Boolean
            Dim hs As New Hashtable
            hs.Add("ORG_ID", OrganizationId)
            hs.Add("ORG_UNIT_ID", OrganizationUnitId)
            hs.Add("ABS_CALL_CODE", AbstractCallCode)
            hs.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            Return AbstractCommon.IsRelatedRecordExists("ABS_SUBMISSION", "ABS_SUBMISSION_TOPIC", New String() {"ABS_SUBMISSION_ID"}, hs, Nothing)
        End Function


        ''' <summary>
        ''' checks if the Keyword related to submission of the submission type
        ''' </summary>
        ''' <returns>boolean value</returns>
        ''' <remarks></remarks>
        Private Function IsSubmissionKeyWordExist() As Boolean
            Dim hs As New Hashtable
            hs.Add("ORG_ID", OrganizationId)
            hs.Add("ORG_UNIT_ID", OrganizationUnitId)
            hs.Add("ABS_CALL_CODE", AbstractCallCode)
            hs.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)
            Return AbstractCommon.IsRelatedRecordExists("ABS_SUBMISSION", "ABS_SUBMISSION_KEYWORD", New String() {"ABS_SUBMISSION_ID"}, hs, Nothing)
        End Function


        ''' <summary>
        ''' Gets maximum reviewers assignments
        ''' </summary>
        ''' <returns>integer value</returns>
        ''' <remarks></remarks>
        Private Function MaximumReviewerAssignments() As Integer
            ' Distinct MASTER_CUSTOMER_ID and SUB_CUSTOMER_ID pairs are counted, so this is the
            ' number of reviewers, not of assignments. The two status parameters are joined with
            ' Or, so either ACCEPTED or COMPLETED counts. A failed query returns 0, which makes
            ' the cap check in Validate pass.
            Dim intReviewerAssignments As Integer = 0 ' Set it to initial value.
            Dim oSelect As New SqlObjects.SelectRequest("ReviewerAssignments")
            Dim qr As SqlObjects.IQueryResult

            With oSelect
                .Tables.Add("ABS_SUBMISSION_REVIEWER")
                With .Tables("ABS_SUBMISSION_REVIEWER").ResultColumns
                    .Add("MASTER_CUSTOMER_ID")
                    .Add("SUB_CUSTOMER_ID")
                End With
                .Tables.Add("ABS_SUBMISSION")
                .TableJoins.Add(New SqlObjects.TableJoin("ABS_SUBMISSION_ID", "ABS_SUBMISSION_REVIEWER", "ABS_SUBMISSION"))
                With .TableJoins("ABS_SUBMISSION_ID")
                    .ColumnJoins.Add(New SqlObjects.ColumnJoin("ABS_SUBMISSION_ID", "ABS_SUBMISSION_ID"))
                End With
                .Distinct = True

                With .Parameters
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "ORG_ID", "ORG_ID", OrganizationId))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "ABS_CALL_CODE", "ABS_CALL_CODE", AbstractCallCode))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "SUBMISSION_TYPE_CODE", "SUBMISSION_TYPE_CODE", SubmissionTypeCodeString))
                    'SISC-4102 MAX Reviewer Assignments should includes Accepted and Completed reviews
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION_REVIEWER", "ASSIGNMENT_STATUS_CODE", "ASSIGNMENT_STATUS_CODE", "ACCEPTED", ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo, SqlObjects.ConjunctionType.None, True))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION_REVIEWER", "ASSIGNMENT_STATUS_CODE", "ASSIGNMENT_STATUS_CODE1", "COMPLETED", ParameterDirection.Input, SqlObjects.QueryOperatorType.EqualTo, SqlObjects.ConjunctionType.Or, False, True))
                End With
            End With

            qr = App.Execute(oSelect)
            If qr.Success Then
                If Not qr.DataSet Is Nothing AndAlso qr.DataSet.Tables.Count > 0 Then
                    intReviewerAssignments = qr.DataSet.Tables(0).Rows.Count
                End If
            End If

            Return intReviewerAssignments
        End Function


        ''' <summary>
        ''' Gets maximum open reviewers assignments
        ''' </summary>
        ''' <returns>integer value</returns>
        ''' <remarks></remarks>
        Private Function MaximumOpenReviewerAssignments() As Integer
            ' Same as MaximumReviewerAssignments but limited to ACCEPTED assignments. A failed
            ' query also returns 0.
            Dim intOpenReviewerAssignments As Integer = 0 ' Set it to initial value.
            Dim oSelect As New SqlObjects.SelectRequest("OpenReviewerAssignments")
            Dim qr As SqlObjects.IQueryResult

            With oSelect
                .Tables.Add("ABS_SUBMISSION_REVIEWER")
                With .Tables("ABS_SUBMISSION_REVIEWER").ResultColumns
                    .Add("MASTER_CUSTOMER_ID")
                    .Add("SUB_CUSTOMER_ID")
                End With
                .Tables.Add("ABS_SUBMISSION")
                .TableJoins.Add(New SqlObjects.TableJoin("ABS_SUBMISSION_ID", "ABS_SUBMISSION_REVIEWER", "ABS_SUBMISSION"))
                With .TableJoins("ABS_SUBMISSION_ID")
                    .ColumnJoins.Add(New SqlObjects.ColumnJoin("ABS_SUBMISSION_ID", "ABS_SUBMISSION_ID"))
                End With
                .Distinct = True

                With .Parameters
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "ORG_ID", "ORG_ID", OrganizationId))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "ORG_UNIT_ID", "ORG_UNIT_ID", OrganizationUnitId))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "ABS_CALL_CODE", "ABS_CALL_CODE", AbstractCallCode))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION", "SUBMISSION_TYPE_CODE", "SUBMISSION_TYPE_CODE", SubmissionTypeCodeString))
                    .Add(New SqlObjects.ParameterItem("ABS_SUBMISSION_REVIEWER", "ASSIGNMENT_STATUS_CODE", "ASSIGNMENT_STATUS_CODE", "ACCEPTED"))
                End With
            End With

            qr = App.Execute(oSelect)
            If qr.Success Then
                If Not qr.DataSet Is Nothing AndAlso qr.DataSet.Tables.Count > 0 Then
                    intOpenReviewerAssignments = qr.DataSet.Tables(0).Rows.Count
                End If
            End If

            Return intOpenReviewerAssignments

        End Function


        ''' <summary>
        ''' Check is this Abstract Call Submission Type exist in at least one Abstract Call Submission Type Submit.
        ''' If Exists then return True; else return False.
        ''' </summary>
        Private Function IsSubmissionExist() As Boolean

            ' If ABS_CALL_SUBMISSION_TYPE record exist in the ABS_SUBMISSION table
            ' then we should return False because we cannot delete a Abstract Call Submission Type if that Abstract Call Submission Type is
            ' used in a Abstract Call Submission Type Submit.

            Dim ht As New Hashtable

            ' No status filter is applied, so drafts count here, unlike TotalSubmissions.
            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)

            Return AbstractCommon.IsRecordExists("ABS_SUBMISSION", ht, Nothing)

        End Function


        ''' <summary>
        '''  Return True if this object has any child details and False if it has no dependent detail objects.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsDetailExists() As Boolean

            ' Any row in one of these child tables counts as a detail. A new child table keyed by
            ' call and submission type must be added to this list to take part in the delete
            ' check. REVIEW_PROCESS is listed, so the generated events alone count as details.
            Dim ht As New Hashtable
            Dim strDependentObjectsToCheck() As String = {"ABS_CALL_SUBMISSION_TYPE_AUTHOR_DISCLOSURE_CONTROL", _
                "ABS_CALL_SUBMISSION_TYPE_DISCLOSURE_QUESTION_CONTROL", _
                "ABS_CALL_SUBMISSION_TYPE_KEYWORD", _
                "ABS_CALL_SUBMISSION_TYPE_PRODUCT_LINK", _
                "ABS_CALL_SUBMISSION_TYPE_REVIEW_BOARD", _
                "ABS_CALL_SUBMISSION_TYPE_REVIEWER", _
                "ABS_CALL_SUBMISSION_TYPE_REVIEWER_EVALUATION_CONTROL", _
                "ABS_CALL_SUBMISSION_TYPE_SCORING_CONTROL", _
                "ABS_CALL_SUBMISSION_TYPE_STAFF", _
                "ABS_CALL_SUBMISSION_TYPE_TEXT_BLOCK_CONTROL", _
                "ABS_CALL_SUBMISSION_TYPE_TOPIC", _
                "ABS_CALL_SUBMISSION_TYPE_REVIEW_PROCESS"}

            ht.Add("ORG_ID", OrganizationId)
            ht.Add("ORG_UNIT_ID", OrganizationUnitId)
            ht.Add("ABS_CALL_CODE", AbstractCallCode)
            ht.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCodeString)

            Return AbstractCommon.IsRecordsExist(strDependentObjectsToCheck, ht)

        End Function

    End Class

End Namespace
