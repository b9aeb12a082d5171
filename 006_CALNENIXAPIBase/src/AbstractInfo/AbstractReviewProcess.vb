' Applies one review-workflow event, fixed at construction, to an abstract submission. The
' configured review-process rows for the submission's call and submission type are narrowed to
' that event. When several rows remain, an internal status computed from reviewer counts picks
' one. The chosen row's resulting statuses and flags are written into the in-memory submission by
' SetReviewProcessStatus(oSubmission), or into SQL update requests by the parameterless functions.
' Each path also appends one activity row recording the transition. Events with no matching row
' fall back to hard-coded revision, provisional-approval and withdrawal statuses.
Imports Microsoft.VisualBasic
Imports System
Imports System.Text

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractReviewProcess

    ''' <summary>
    ''' Must be assigned, directly or through SetReviewProcessStatus(oSubmission), before the
    ''' parameterless functions are called. When it is Nothing they return an empty request set and
    ''' add no activity.
    ''' </summary>
    Private _Submission As CALNENIX.API.AbstractInfo.IAbstractSubmission
    Private _EventStatusCode As String
    ''' <summary>
    ''' The reviewer ids are only copied onto the new activity row in SetSubmissionActivities, and
    ''' never affect which process row is chosen.
    ''' </summary>
    Private _ReviewerMID As String
    Private _ReviewerSID As Integer
    ''' <summary>
    ''' Optional override used to pick among several rows for the same event. When it is empty,
    ''' NextReviewProcessRow fills it from reviewer counts. From then on the computed value sticks
    ''' for later reads on this instance.
    ''' </summary>
    Private _InternalStatus As String

    ''' <summary>
    ''' The event code cannot change after construction, so one instance handles exactly one event.
    ''' </summary>
    Public Sub New(ByVal EventCode As String)
        _EventStatusCode = EventCode
    End Sub

    Public Property Submission() As CALNENIX.API.AbstractInfo.IAbstractSubmission
        Get
            Return _Submission
        End Get
        Set(ByVal value As CALNENIX.API.AbstractInfo.IAbstractSubmission)
            _Submission = value
        End Set
    End Property

    Public ReadOnly Property EventStatusCode() As String
        Get
            Return _EventStatusCode
        End Get
    End Property

    Public Property ReviewerMID() As String
        Get
            Return _ReviewerMID
        End Get
        Set(ByVal value As String)
            _ReviewerMID = value
        End Set
    End Property

    Public Property ReviewerSID() As Integer
        Get
            Return _ReviewerSID
        End Get
        Set(ByVal value As Integer)
            _ReviewerSID = value
        End Set
    End Property

    Public Property InternalStatus() As String
        Get
            Return _InternalStatus
        End Get
        Set
            _InternalStatus = Value
        End Set
    End Property

    ' Get the list of Review Process Rows for the current Event
    Private ReadOnly Property GetReviewProcessRows() As CALNENIX.API.Core.IBusinessObject()
        Get

            ' Every read of this property builds and fills a new collection, so each access
            ' queries again; NextReviewProcessRow reads it up to three times.
            Dim oProcessList As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList = DirectCast(
                       [Global].GetCollection(Submission.OrganizationId, Submission.OrganizationUnitId,
                       CALNENIX.Enumerations.NamespaceEnum.AbstractInfo,
                       "AbstractCallSubmissionTypeReviewProcessList"), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcessList)

            With oProcessList
                ' Both filters come from the current Submission, so reading this property while
                ' Submission is Nothing fails before any query runs.
                .Filter.Add("AbstractCallCode", Submission.AbstractCallCode)
                .Filter.Add("SubmissionTypeCode", Submission.SubmissionTypeCode)
                .Fill()
            End With
            ' Only rows whose event code equals EventStatusCode are returned; an event with no
            ' configured rows yields an empty array.
            Return oProcessList.FindAll("ReviewProcessEventCode", EventStatusCode)

        End Get
    End Property

    ' Get the review process event to be performed.
    Private ReadOnly Property NextReviewProcessRow() As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess
        Get
            Dim oCurrentProcess As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess = Nothing
            ' A single row for the event is used whatever the internal status. Zero rows fall to
            ' the loop, which then finds nothing and returns Nothing, which callers treat as a
            ' revision or withdrawal event.
            If GetReviewProcessRows.Length = 1 Then
                oCurrentProcess = DirectCast(GetReviewProcessRows(0), CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess)
            Else
                ' Find the first process row the Ref Status = EventStatusCode & matches InternalStatus string
                Dim oProcessRow As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess
                ' The computed status is stored back into InternalStatus, so the activity row and
                ' a later status update on this instance match on the same value.
                If String.IsNullOrEmpty(InternalStatus) Then
                    InternalStatus = GetReviewersCountBasedOnStatus()
                End If
                ' The first row whose resulting internal status equals InternalStatus wins, so row
                ' order decides between duplicates.
                For Each oProcessRow In GetReviewProcessRows
                    If oProcessRow.ReviewProcessEventCodeString = EventStatusCode AndAlso oProcessRow.ResultingInternalStatusCodeString = InternalStatus Then
                        oCurrentProcess = oProcessRow
                        Exit For
                    End If
                Next
            End If
            Return oCurrentProcess
        End Get
    End Property

    ''' <summary>
    ''' The activity is added before any status setter runs, so its previous internal and external
    ''' statuses capture the submission as it was before this event. Swapping the order would record
    ''' the new values as the previous ones.
    ''' </summary>
    Public Sub SetReviewProcessStatus(ByVal oSubmission As CALNENIX.API.AbstractInfo.IAbstractSubmission)

        ' Get the appropriate review process row given the Submission.ExternalRequest.RequestCode
        Submission = oSubmission
        If oSubmission IsNot Nothing Then
            SetSubmissionActivities()
            ' For a non-revision event, SetSubmissionActivities has already evaluated this
            ' property and fixed InternalStatus, so the same row is found again here.
            If NextReviewProcessRow IsNot Nothing Then
                SetReviewProcessCodes(NextReviewProcessRow)
            Else
                ' This is a revision status.
                SetRevisionProcessCodes()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds at most one UPDATE request instead of changing the submission object, but still
    ''' appends the activity row to the in-memory submission.
    ''' </summary>
    Public Function SetReviewProcessStatus() As CALNENIX.Interfaces.IRequestSet

        Dim SQLRequest As CALNENIX.Interfaces.IRequest = Nothing
        Dim SQLRequestSet As CALNENIX.Interfaces.IRequestSet
        Dim sqlStatement As StringBuilder

        SQLRequestSet = New CALNENIX.DataAccess.RequestSet
        sqlStatement = New StringBuilder

        ' With no submission or an empty event code, no UPDATE is built. An activity is still
        ' added whenever Submission is set.
        If Submission IsNot Nothing AndAlso Not String.IsNullOrEmpty(EventStatusCode) Then
            If NextReviewProcessRow IsNot Nothing Then
                With sqlStatement
                    .Remove(0, .Length)
                    .Append("Update ABS_SUBMISSION ")

                    ' Status codes are embedded as quoted literals with any apostrophe doubled;
                    ' the flag values can only be Y or N.
                    .Append(String.Format("SET EXTERNAL_STATUS_CODE = '{0}',", Replace(NextReviewProcessRow.ResultingExternalStatusCodeString, "'", "''")))
                    .Append(String.Format("INTERNAL_STATUS_CODE = '{0}',", Replace(NextReviewProcessRow.ResultingInternalStatusCodeString, "'", "''")))
                    .Append(String.Format("REQUIRES_STAFF_ACTION_FLAG = '{0}',", ConvertBooleanToFlag(NextReviewProcessRow.RequiresStaffActionFlag)))
                    .Append(String.Format("FINAL_REVIEW_COMPLETED_FLAG = '{0}',", ConvertBooleanToFlag(NextReviewProcessRow.FinalReviewCompletedFlag)))
                    .Append(String.Format("FINAL_DECISION_FLAG = '{0}',", ConvertBooleanToFlag(NextReviewProcessRow.FinalDecisionFlag)))
                    .Append(String.Format("ACCEPTED_FLAG = '{0}',", ConvertBooleanToFlag(NextReviewProcessRow.AcceptedFlag)))
                    ' The last SET clause has no trailing comma and the WHERE clause starts with a
                    ' space. A new column must keep that comma pattern.
                    .Append(String.Format("FINALIST_FLAG = '{0}'", ConvertBooleanToFlag(NextReviewProcessRow.FinalistFlag)))

                    .Append(" Where Abs_Submission_ID=")
                    ' The id is appended unquoted as a number.
                    .Append(Submission.AbstractSubmissionId)
                End With

                ' No request is added when no process row matches, so the caller gets an empty set
                ' for revision events and should use SetReviewProcessRevisionStatus instead.
                SQLRequest = New CALNENIX.DataAccess.SimpleRequest("UpdateSubmission", sqlStatement.ToString(), Nothing)
                SQLRequestSet.Add(SQLRequest)
            End If
        End If

        ' Runs after the SQL is built, but the SQL path leaves the submission object unchanged, so
        ' the activity still records the current statuses as previous.
        SetSubmissionActivities()

        Return SQLRequestSet

    End Function

    ''' <summary>
    ''' SQL counterpart of SetRevisionProcessCodes, using the same event codes and status values.
    ''' Unlike the in-memory path, it does not clear the current revision-status record on removal
    ''' events.
    ''' </summary>
    Public Function SetReviewProcessRevisionStatus() As CALNENIX.Interfaces.IRequestSet

        Dim SQLRequest As CALNENIX.Interfaces.IRequest = Nothing
        Dim SQLRequestSet As CALNENIX.Interfaces.IRequestSet
        Dim sqlStatement As StringBuilder

        SQLRequestSet = New CALNENIX.DataAccess.RequestSet
        sqlStatement = New StringBuilder

        ' A submission and a non-empty event code are required for any request to be added.
        If Submission IsNot Nothing AndAlso Not String.IsNullOrEmpty(EventStatusCode) Then
            With sqlStatement
                .Remove(0, .Length)
                .Append("Update ABS_SUBMISSION ")
                ' Revision and provisional approval events set only an external status here. A
                ' withdrawal also sets the internal status and flags.
                If EventStatusCode = "INITIATE_NEEDS_REVISION" Then
                    .Append("SET EXTERNAL_STATUS_CODE = 'NEEDS_REVISION'")
                ElseIf EventStatusCode = "INITIATE_PROV_APPROVAL" Then
                    .Append("SET EXTERNAL_STATUS_CODE = 'PROVISIONALLY_APPROVED'")
                ElseIf EventStatusCode = "REMOVE_NEEDS_REVISION" OrElse EventStatusCode = "REMOVE_PROV_APPROVAL" Then
                    .Append("SET EXTERNAL_STATUS_CODE = 'UNDER_REVIEW'")
                ElseIf EventStatusCode = "SUBMISSION_WITHDRAWN" Then
                    .Append("SET EXTERNAL_STATUS_CODE = 'WITHDRAWN',INTERNAL_STATUS_CODE = 'CANCELLED',REQUIRES_STAFF_ACTION_FLAG = 'N',FINAL_REVIEW_COMPLETED_FLAG = 'Y',FINAL_DECISION_FLAG = 'Y'")
                End If
                .Append(" Where Abs_Submission_ID=")
                .Append(Submission.AbstractSubmissionId)
            End With

            ' Exactly one request is added when the guard passes, whatever the event code.
            SQLRequest = New CALNENIX.DataAccess.SimpleRequest("UpdateSubmission", sqlStatement.ToString(), Nothing)
            SQLRequestSet.Add(SQLRequest)
        End If

        ' The activity row is appended to the in-memory submission, not sent as SQL, so the caller
        ' must save the submission separately.
        SetSubmissionActivities()

        Return SQLRequestSet

    End Function

    ''' <summary>
    ''' Maps True to Y and False to N to match the single-character flag columns.
    ''' </summary>
    Private Function ConvertBooleanToFlag(ByVal blnFlag As Boolean) As String
        If blnFlag Then Return "Y"
        Return "N"
    End Function

    ''' <summary>
    ''' Predicts the internal status after this event by adjusting the stored counts first. For
    ''' example, suppose invited is 1, accepted is 1, completed is 0 and the minimum is 2.
    ''' REVIEWER_ACCEPTS gives accepted 2 and invited 0. The totals then become invited 2 and
    ''' accepted 2. Completed 0 is below 2, but accepted 2 reaches it, so the result is
    ''' NEED_REVIEWER_REVIEW.
    ''' </summary>
    Private Function GetReviewersCountBasedOnStatus() As String

        Dim strStatus As String = Nothing
        Dim intInvitedReviewers, intReviewersAccepted, intCompletedReviews As Integer

        intInvitedReviewers = Submission.NumberOfInvitedReviewers
        intReviewersAccepted = Submission.NumberOfAcceptedReviewers
        intCompletedReviews = Submission.NumberOfCompletedReviews

        ' An accepting reviewer moves from the invited count to the accepted count, and a
        ' completed review moves from accepted to completed. Other events leave the counts as
        ' stored.
        Select Case EventStatusCode
            Case "REVIEWER_INVITED"
                intInvitedReviewers = intInvitedReviewers + 1
            Case "REVIEWER_ACCEPTS"
                intReviewersAccepted = intReviewersAccepted + 1
                intInvitedReviewers = intInvitedReviewers - 1
            Case "RVWR_REVIEW_COMPLETED"
                intCompletedReviews = intCompletedReviews + 1
                intReviewersAccepted = intReviewersAccepted - 1
        End Select

        ' Makes the counts cumulative: invited then includes reviewers who accepted or completed,
        ' and accepted includes completed. Each threshold below therefore means at least this far
        ' along.
        intInvitedReviewers = intInvitedReviewers + intReviewersAccepted + intCompletedReviews
        intReviewersAccepted = intReviewersAccepted + intCompletedReviews

        ' Checks run from the furthest stage back. The last branch is the exact negation of the
        ' one before it, so a status is always returned.
        If intCompletedReviews >= Submission.MinNumberOfRequiredReviewers Then
            ' Whether a finalist stage is configured for the submission type decides between the
            ' finalist and plain decision statuses.
            If Submission.AbstractCallSubmissionTypeInfo.FinalistStageFlag Then
                strStatus = "NEED_FINALIST_DECISION"
            Else
                strStatus = "NEED_DECISION"
            End If
        ElseIf intReviewersAccepted >= Submission.MinNumberOfRequiredReviewers Then
            strStatus = "NEED_REVIEWER_REVIEW"
        ElseIf intInvitedReviewers >= Submission.MinNumberOfRequiredReviewers Then
            strStatus = "NEED_REVIEWER_ACCEPTANCE"
        ElseIf intInvitedReviewers < Submission.MinNumberOfRequiredReviewers Then
            strStatus = "NEED_REVIEWER_INVITE"
        End If

        Return strStatus

    End Function

    ''' <summary>
    ''' Copies the row's resulting statuses and flags onto the in-memory submission through the
    ''' unlock-set-relock helpers below.
    ''' </summary>
    Private Sub SetReviewProcessCodes(ByVal oProcess As CALNENIX.API.AbstractInfo.IAbstractCallSubmissionTypeReviewProcess)

        If oProcess IsNot Nothing Then

            SetExternalStatusCode(oProcess.ResultingExternalStatusCodeString)
            SetInternalStatucCode(oProcess.ResultingInternalStatusCodeString)
            SetRequiresStaffActionFlag(oProcess.RequiresStaffActionFlag)
            SetFinalReviewCompletedFlag(oProcess.FinalReviewCompletedFlag)
            SetFinalDecisionFlag(oProcess.FinalDecisionFlag)
            SetAcceptedFlag(oProcess.AcceptedFlag)
            ' Accept and decline events leave the finalist flag as it was, so a finalist marking
            ' from an earlier stage survives the final decision. The SQL path writes FINALIST_FLAG
            ' for every event.
            If EventStatusCode <> "SUBMISSION_ACCEPTED" AndAlso EventStatusCode <> "SUBMISSION_DECLINED" Then
                SetFinalistFlag(oProcess.FinalistFlag)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Used when no process row matches the event; an event code not listed here changes nothing
    ''' except the activity row.
    ''' </summary>
    Private Sub SetRevisionProcessCodes()

        If EventStatusCode = "INITIATE_NEEDS_REVISION" Then
            SetExternalStatusCode("NEEDS_REVISION")
        ElseIf EventStatusCode = "INITIATE_PROV_APPROVAL" Then
            SetExternalStatusCode("PROVISIONALLY_APPROVED")
        ElseIf EventStatusCode = "REMOVE_NEEDS_REVISION" OrElse EventStatusCode = "REMOVE_PROV_APPROVAL" Then
            SetExternalStatusCode("UNDER_REVIEW")
            ' Removing a revision or provisional approval also retires the submission's current
            ' revision-status record.
            SetRevisionStatusComments()
        ElseIf EventStatusCode = "SUBMISSION_WITHDRAWN" Then
            ' Withdrawal is the only fallback event that also sets the internal status and the
            ' staff, review and decision flags.
            SetExternalStatusCode("WITHDRAWN")
            SetInternalStatucCode("CANCELLED")
            SetRequiresStaffActionFlag(False)
            SetFinalReviewCompletedFlag(True)
            SetFinalDecisionFlag(True)
        End If

    End Sub

    ''' <summary>
    ''' Each setter below unlocks one named field, assigns it and locks it again, so the field stays
    ''' read-only to other code outside these calls.
    ''' </summary>
    Private Sub SetExternalStatusCode(ByVal Code As String)
        Submission.ReadOnly("ExternalStatusCode") = False
        Submission.ExternalStatusCode.Code = Code
        Submission.ReadOnly("ExternalStatusCode") = True
    End Sub

    Private Sub SetInternalStatucCode(ByVal Code As String)
        Submission.ReadOnly("InternalStatusCode") = False
        Submission.InternalStatusCode.Code = Code
        Submission.ReadOnly("InternalStatusCode") = True
    End Sub

    Private Sub SetRequiresStaffActionFlag(ByVal isTrue As Boolean)
        Submission.ReadOnly("RequiresStaffActionFlag") = False
        Submission.RequiresStaffActionFlag = isTrue
        Submission.ReadOnly("RequiresStaffActionFlag") = True
    End Sub

    Private Sub SetFinalReviewCompletedFlag(ByVal isTrue As Boolean)
        Submission.ReadOnly("FinalReviewCompletedFlag") = False
        Submission.FinalReviewCompletedFlag = isTrue
        Submission.ReadOnly("FinalReviewCompletedFlag") = True
    End Sub

    Private Sub SetFinalDecisionFlag(ByVal isTrue As Boolean)
        Submission.ReadOnly("FinalDecisionFlag") = False
        Submission.FinalDecisionFlag = isTrue
        Submission.ReadOnly("FinalDecisionFlag") = True
    End Sub


    Private Sub SetAcceptedFlag(ByVal isTrue As Boolean)
        Submission.ReadOnly("AcceptedFlag") = False
        Submission.AcceptedFlag = isTrue
        Submission.ReadOnly("AcceptedFlag") = True
    End Sub

    Private Sub SetFinalistFlag(ByVal isTrue As Boolean)
        Submission.ReadOnly("FinalistFlag") = False
        Submission.FinalistFlag = isTrue
        Submission.ReadOnly("FinalistFlag") = True
    End Sub


    ' Needs to check if the Abstract Submission Activity event has been set/posted and then add a new activity row.
    Private Sub SetSubmissionActivities()

        Dim NewActivity As CALNENIX.API.AbstractInfo.IAbstractSubmissionActivity
        Dim blnIsNewActivity As Boolean

        If Submission Is Nothing Then Exit Sub

        With Submission.AbstractSubmissionActivities
            ' Any activity row still in the Added state counts as already posted, so repeated
            ' calls on one unsaved submission add only one activity.
            blnIsNewActivity = (.Table.Select("_ObjectState=" & DataRowState.Added).Length > 0)
        End With
        If blnIsNewActivity Then Exit Sub

        NewActivity = Nothing
        NewActivity = Submission.AbstractSubmissionActivities.AddNew()

        With NewActivity
            .ReviewerMasterCustomerId = ReviewerMID
            .ReviewerSubCustomerId = ReviewerSID
            .ReviewProcessEventCode.Code = EventStatusCode
            .AbstractSubmissionId = Submission.AbstractSubmissionId
            ' Uses the application server's clock rather than the local machine time.
            .ReviewProcessEventDate = [Global].App.ServerDateTime
            ' Read before any status setter runs in SetReviewProcessStatus(oSubmission), so this
            ' holds the status before the event.
            .PreviousInternalStatusCode.Code = Submission.InternalStatusCodeString

            ' Any non-reviewer linked event (revision status or withdrawal)
            If EventStatusCode = "INITIATE_NEEDS_REVISION" OrElse
               EventStatusCode = "INITIATE_PROV_APPROVAL" OrElse
               EventStatusCode = "REMOVE_PROV_APPROVAL" OrElse
               EventStatusCode = "REMOVE_NEEDS_REVISION" Then
                ' Revision and provisional-approval events have no process row, so the sequence is
                ' zero. The internal status is recorded as unchanged, and the assignment status is
                ' NOT_APPLICABLE.
                .ReviewProcessSequence = 0
                .NewInternalStatusCode.Code = Submission.InternalStatusCodeString
                .PreviousExternalStatusCode.Code = Submission.ExternalStatusCodeString
                .NewAssignmentStatusCode.Code = "NOT_APPLICABLE"
                If EventStatusCode = "INITIATE_PROV_APPROVAL" Then
                    .NewExternalStatusCode.Code = "PROVISIONALLY_APPROVED"
                ElseIf EventStatusCode = "INITIATE_NEEDS_REVISION" Then
                    .NewExternalStatusCode.Code = "NEEDS_REVISION"
                Else
                    .NewExternalStatusCode.Code = "UNDER_REVIEW"
                End If
            Else
                ' For a withdrawal or any event without a matching row, only the common fields
                ' above are filled.
                If NextReviewProcessRow IsNot Nothing Then
                    .ReviewProcessSequence = NextReviewProcessRow.ReviewProcessSequence
                    .PreviousExternalStatusCode.Code = Submission.ExternalStatusCodeString
                    .NewExternalStatusCode.Code = NextReviewProcessRow.ResultingExternalStatusCodeString
                    .NewInternalStatusCode.Code = NextReviewProcessRow.ResultingInternalStatusCodeString
                    .NewAssignmentStatusCode.Code = NextReviewProcessRow.ResultingAssignmentStatusCodeString
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Looks up the revision-status record for this submission whose current flag is set and clears
    ''' that flag. If none is found, nothing changes.
    ''' </summary>
    Private Sub SetRevisionStatusComments()

        Dim ListDict As System.Collections.Specialized.ListDictionary
        Dim oBO As CALNENIX.API.Core.IBusinessObject
        Dim oRev As CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus

        ListDict = New System.Collections.Specialized.ListDictionary

        If Submission IsNot Nothing Then

            With ListDict
                .Add("AbstractSubmissionId", Submission.AbstractSubmissionId)
                .Add("CurrentFlag", True)
            End With

            ' The lookup must match every key in the dictionary: this submission's id and a
            ' current flag of True.
            oBO = DirectCast(Submission.AbstractSubmissionRevisionStatusList, CALNENIX.API.Core.IBusinessObjectCollection).FindObject(ListDict)

            If oBO IsNot Nothing Then
                oRev = DirectCast(oBO, CALNENIX.API.AbstractInfo.IAbstractSubmissionRevisionStatus)
                oRev.CurrentFlag = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes source and target organization and unit ids to a stored procedure and returns an
    ''' empty string unless the call reports a failure.
    ''' </summary>
    Public Shared Function ImportReviewProcessEvents(ByVal SourceOrgId As String, ByVal SourceOrgUnitId As String, ByVal TargetOrgId As String, ByVal TargetOrgUnitId As String) As String
        Dim errMessage As String = ""

        Dim ImportRequest As CALNENIX.SqlObjects.IStoredProcedureRequest
        Dim oParameters As CALNENIX.SqlObjects.IStoredProcedureParameterItems
        Dim QueryResult As CALNENIX.SqlObjects.IQueryResult
        ImportRequest = New CALNENIX.SqlObjects.StoredProcedureRequest("usp_ImportAbstractBaseProcessEvents")
        oParameters = ImportRequest.InvocationParameters
        oParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_source_org_id", SourceOrgId, ParameterDirection.Input))
        oParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_source_org_unit_id", SourceOrgUnitId, ParameterDirection.Input))
        oParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_target_org_id", TargetOrgId, ParameterDirection.Input))
        oParameters.Add(New CALNENIX.SqlObjects.StoredProcedureParameterItem("ip_target_org_unit_id", TargetOrgUnitId, ParameterDirection.Input))
        QueryResult = [Global].App.Execute(New CALNENIX.SqlObjects.QueryRequest(ImportRequest, Nothing))
        ' A failed call that carries no validation messages also returns an empty string. When
        ' there are messages, only the first is returned.
        If Not (QueryResult.Success) AndAlso QueryResult.ValidationMessages.Count > 0 Then
            errMessage = QueryResult.ValidationMessages(0)
        End If
        Return errMessage
    End Function


End Class
End Namespace
