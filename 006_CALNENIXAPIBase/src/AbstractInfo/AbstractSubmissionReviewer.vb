' Adds rules to the generated reviewer-assignment object, all driven by the review type of the
' linked submission's submission type. Setting the board id, reviewer id or customer ids copies
' role, lead flag and customer ids from the linked records. BuildRow and OnFillComplete recompute
' which id is required and whether the status reason can be edited. Validate runs the checks,
' then, if no errors were recorded, builds review-process commands into a private field that
' GetCommands appends to the base command set. The cap counters are filled during Validate by
' SetReachMaximumAllowReviewAssignment, so that call must stay ahead of the cap asserts.
Imports CALNENIX.API.Base.AbstractReviewProcess
Imports CALNENIX.API.Core
Imports CALNENIX.API.Enumerations
Imports CALNENIX.Enumerations
Imports CALNENIX.Interfaces

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractSubmissionReviewer
   Inherits CALNENIX.API.Generated.AbstractInfo.AbstractSubmissionReviewer

#Region " Business Methods "

#Region " New "

#Region " Constructors "

   Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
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

#End Region

#Region " Properties "

#Region " Identity Properties "

   ''' <summary>
   ''' After storing the id, the role and the lead flag come from the resolved board member. The
   ''' role string is looked up in the role code list, and the lead flag is taken from the member's
   ''' chair flag.
   ''' </summary>
   Public Overrides Property AbstractCallSubmissionTypeReviewBoardId As Int64
      Get
         Return MyBase.AbstractCallSubmissionTypeReviewBoardId
      End Get
      Set(value As Int64)
         MyBase.AbstractCallSubmissionTypeReviewBoardId = value

         If AbstractCallSubmissionTypeReviewBoardMemberInfo IsNot Nothing Then
            Me.ReviewerRoleCode = ReviewerRoleCode.List(AbstractCallSubmissionTypeReviewBoardMemberInfo.ReviewerRoleCodeString).ToCodeObject
            Me.LeadReviewerFlag = AbstractCallSubmissionTypeReviewBoardMemberInfo.ChairFlag
         Else
            ' With no board member resolved, the role is cleared so that a role from an earlier
            ' member does not stay on this assignment.
            ReviewerRoleCode.ResetCodeValue()
         End If
      End Set
   End Property

   ''' <summary>
   ''' Assigning the customer ids here goes through the overridden MasterCustomerId and
   ''' SubCustomerId setters below, so each of them re-derives the role from the board member as
   ''' well.
   ''' </summary>
   Public Overrides Property AbstractCallSubmissionTypeReviewerId As Int64
      Get
         Return MyBase.AbstractCallSubmissionTypeReviewerId
      End Get
      Set(value As Int64)
         MyBase.AbstractCallSubmissionTypeReviewerId = value
         If AbstractCallSubmissionTypeReviewerInfo IsNot Nothing Then
            Me.MasterCustomerId = AbstractCallSubmissionTypeReviewerInfo.MasterCustomerId
            Me.SubCustomerId = AbstractCallSubmissionTypeReviewerInfo.SubCustomerId
         Else
            ' With no reviewer resolved, the customer ids are blanked so they do not point at the
            ' previous reviewer.
            Me.MasterCustomerId = ""
            Me.SubCustomerId = 0
         End If

      End Set
   End Property

   ''' <summary>
   ''' Every customer id change re-copies the role and lead flag from the board member. This keeps
   ''' them in step when the customer is edited directly rather than through the reviewer id.
   ''' </summary>
   Public Overrides Property MasterCustomerId As String
      Get
         Return MyBase.MasterCustomerId
      End Get
      Set(value As String)
         MyBase.MasterCustomerId = value
         If AbstractCallSubmissionTypeReviewBoardMemberInfo IsNot Nothing Then
            Me.ReviewerRoleCode = ReviewerRoleCode.List(AbstractCallSubmissionTypeReviewBoardMemberInfo.ReviewerRoleCodeString).ToCodeObject
            Me.LeadReviewerFlag = AbstractCallSubmissionTypeReviewBoardMemberInfo.ChairFlag
         Else
            Me.ReviewerRoleCode.ResetCodeValue()
         End If

      End Set
   End Property

   ''' <summary>
   ''' Applies the same role and lead flag refresh as MasterCustomerId, for the second half of the
   ''' customer key.
   ''' </summary>
   Public Overrides Property SubCustomerId As Integer
      Get
         Return MyBase.SubCustomerId
      End Get
      Set(value As Integer)
         MyBase.SubCustomerId = value
         If AbstractCallSubmissionTypeReviewBoardMemberInfo IsNot Nothing Then
            Me.ReviewerRoleCode = ReviewerRoleCode.List(AbstractCallSubmissionTypeReviewBoardMemberInfo.ReviewerRoleCodeString).ToCodeObject
            Me.LeadReviewerFlag = AbstractCallSubmissionTypeReviewBoardMemberInfo.ChairFlag
         Else
            Me.ReviewerRoleCode.ResetCodeValue()
         End If

      End Set
   End Property

#End Region

#Region " Codes "

   ''' <summary>
   ''' The status reason is locked while the status is INVITED, UNDER_REVIEW or COMPLETED, and is
   ''' editable for any status outside those three. BuildRow and OnFillComplete apply the same rule.
   ''' </summary>
   Public Overrides Property AssignmentStatusCode As ICode
      Get
         Return MyBase.AssignmentStatusCode
      End Get
      Set(value As ICode)
         MyBase.AssignmentStatusCode = value
         Me.ReadOnly("AssignmentStatusReasonCode") = Common.Utilities.StringInArr(Me.AssignmentStatusCodeString, New String() {"INVITED", "UNDER_REVIEW", "COMPLETED"})
      End Set
   End Property

#End Region

#Region " Flags "

#End Region

#End Region

#Region " Methods "

#Region " Synchronization "

#End Region

#Region " Maintenance "

   ''' <summary>
   ''' Only one id is required, chosen by the review type. REVIEW_BOARD makes the board id required
   ''' and REVIEWER makes the reviewer id required. With no linked submission, neither id is
   ''' required.
   ''' </summary>
   Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      Me.Required("AbstractCallSubmissionTypeReviewBoardId") = (Me.AbstractSubmissionInfo IsNot Nothing AndAlso Common.Utilities.StringsEqual(Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ReviewTypeCodeString, "REVIEW_BOARD"))
      Me.Required("AbstractCallSubmissionTypeReviewerId") = (Me.AbstractSubmissionInfo IsNot Nothing AndAlso Common.Utilities.StringsEqual(Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ReviewTypeCodeString, "REVIEWER"))
      Me.ReadOnly("AssignmentStatusReasonCode") = Common.Utilities.StringInArr(Me.AssignmentStatusCodeString, New String() {"INVITED", "UNDER_REVIEW", "COMPLETED"})
   End Sub

   ''' <summary>
   ''' Change notifications are switched off so that recomputing the flags after a load raises no
   ''' property-change events. They are switched back on at the end.
   ''' </summary>
   Public Overrides Sub OnFillComplete()
      Me.DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()

      Me.Required("AbstractCallSubmissionTypeReviewBoardId") = (Me.AbstractSubmissionInfo IsNot Nothing AndAlso Common.Utilities.StringsEqual(Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ReviewTypeCodeString, "REVIEW_BOARD"))
      Me.Required("AbstractCallSubmissionTypeReviewerId") = (Me.AbstractSubmissionInfo IsNot Nothing AndAlso Common.Utilities.StringsEqual(Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ReviewTypeCodeString, "REVIEWER"))
      Me.ReadOnly("AssignmentStatusReasonCode") = Common.Utilities.StringInArr(Me.AssignmentStatusCodeString, New String() {"INVITED", "UNDER_REVIEW", "COMPLETED"})
      Me.DisableNotifyPropertyChange = False
   End Sub

   Public Overrides Sub Validate()
      MyBase.Validate()
      Dim ocodeValue As String
      ' The review type read here decides which of the following asserts can fire. Each Assert
      ' raises its issue when its condition is true.
      ocodeValue = Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.ReviewTypeCodeString

      RequiredPropertyIssue.Assert(Common.Utilities.StringsEqual(ocodeValue, "REVIEW_BOARD") AndAlso Me.AbstractCallSubmissionTypeReviewBoardInfo Is Nothing, Me, "AbstractCallSubmissionTypeReviewBoardId")
      RequiredPropertyIssue.Assert(Common.Utilities.StringsEqual(ocodeValue, "REVIEWER") AndAlso Me.AbstractCallSubmissionTypeReviewerInfo Is Nothing, Me, "AbstractCallSubmissionTypeReviewerId")
      ' The membership checks return True when a linked record is missing, so a missing link is
      ' reported only by the required-property asserts above.
      InvalidSubmissionReviewerIssue.Assert(Common.Utilities.StringsEqual(ocodeValue, "REVIEW_BOARD") AndAlso Not Me.ValidateReviewerAsAbstractReviewBoardMember, Me, "ReviewBoardMember")
      InvalidSubmissionReviewerIssue.Assert(Common.Utilities.StringsEqual(ocodeValue, "REVIEWER") AndAlso Not Me.ValidateReviewerAsAbstractReviewer, Me, "Reviewer")

      ' Stamps the status date with the server date on every validation, whatever the status.
      Me.ValidateAssignmentStatusCode()

      'This must set prior to Max Reviewr Assignment IssueAssert.
      Me.SetReachMaximumAllowReviewAssignment()
      ' A cap of zero means no limit. The check is strictly greater than the cap. For example,
      ' with a cap of 5, a count of 5 passes and a count of 6 raises the issue.
      InvalidAbstractSubmissionReviewerIssue.Assert(Common.Utilities.StringsEqual(ocodeValue, "REVIEWER") AndAlso Me._CurrentAssignedSubmissionReviewer > Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.DefaultMaxReviewerAssignments AndAlso Not Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.DefaultMaxReviewerAssignments = 0, Me, "MaxReviewerAssignment")
      InvalidAbstractSubmissionReviewerIssue.Assert(Common.Utilities.StringsEqual(ocodeValue, "REVIEWER") AndAlso Me._CurrentOpenAssignedSubmissionReviewer > Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.DefaultMaxReviewerOpenAssignments AndAlso Not Me.AbstractSubmissionInfo.AbstractCallSubmissionTypeInfo.DefaultMaxReviewerOpenAssignments = 0, Me, "MaxReviewerOpenAssignment")

      Dim oReviewer As Boolean
      ' The author conflict and duplicate checks run only for new rows, so existing assignments
      ' are not re-checked on later saves.
      If Me.ObjectState = BusinessObjectState.Add Then
         Dim i As Integer

         ' The reviewer counts as an author only when both the master and the sub customer id
         ' match the same author row.
         For i = 0 To Me.AbstractSubmissionInfo.AbstractSubmissionAuthors.Count - 1
            If Me.MasterCustomerId = Me.AbstractSubmissionInfo.AbstractSubmissionAuthors(i).MasterCustomerId AndAlso Me.SubCustomerId = Me.AbstractSubmissionInfo.AbstractSubmissionAuthors(i).SubCustomerId Then
               oReviewer = True
            End If
         Next

         InvalidAbstractSubmissionReviewerIssue.Assert(oReviewer, Me, "AuthorCannotBeReviewer")
         InvalidAbstractSubmissionReviewerIssue.Assert(IsReviewerAlreadyAssignedToSubmission(), Me, "AuthorAlreadyAssignedToSubmission")
      End If

      ' Commands are built only when validation recorded no errors and both the board id and the
      ' event status are non-empty. The result is stored for GetCommands to pick up.
      If Me.ValidationIssues.ErrorCount = 0 AndAlso Not String.IsNullOrEmpty(Me.AbstractCallSubmissionTypeReviewBoardId) AndAlso Not String.IsNullOrEmpty(Me.EventStatusCode) Then
         Dim oReviewProcess As AbstractReviewProcess
         oReviewProcess = New AbstractReviewProcess(Me.EventStatusCode)
         oReviewProcess.Submission = Me.AbstractSubmissionInfo
         oReviewProcess.ReviewerMID = Me.MasterCustomerId
         oReviewProcess.ReviewerSID = Me.SubCustomerId
         ' The INITIATE_NEEDS_REVISION event takes the revision path. Every other non-empty event
         ' status takes the general status path.
         If Me.EventStatusCode = "INITIATE_NEEDS_REVISION" Then
            oSaveSubmissionCommands = oReviewProcess.SetReviewProcessRevisionStatus
         Else
            oSaveSubmissionCommands = oReviewProcess.SetReviewProcessStatus
         End If

      End If

   End Sub

   ''' <summary>
   ''' Searches the reviewer collection, scoped to the context organization and unit, for rows
   ''' matching this customer, submission and role. Any single hit counts as already assigned.
   ''' </summary>
   Private Function IsReviewerAlreadyAssignedToSubmission() As Boolean
      Dim SearchProp As SearchProperty
      Dim SearchSAS As SearchObject = New SearchObject(BusinessContext.OrgId, BusinessContext.OrgUnitId)
      SearchSAS.Target = Me.GetCollection(NamespaceEnum.AbstractInfo, "AbstractSubmissionReviewers")

      SearchProp = New SearchProperty("MasterCustomerId")
      SearchProp.UseInQuery = True
      SearchProp.ShowInResults = True
      SearchProp.Value = Me.MasterCustomerId
      SearchSAS.Parameters.Add(SearchProp)

      SearchProp = New SearchProperty("SubCustomerId")
      SearchProp.UseInQuery = True
      SearchProp.ShowInResults = True
      SearchProp.Value = Me.SubCustomerId
      SearchSAS.Parameters.Add(SearchProp)

      SearchProp = New SearchProperty("AbstractSubmissionId")
      SearchProp.UseInQuery = True
      SearchProp.ShowInResults = True
      SearchProp.Value = Me.AbstractSubmissionId
      SearchSAS.Parameters.Add(SearchProp)

      SearchProp = New SearchProperty("ReviewerRoleCode")
      SearchProp.UseInQuery = True
      SearchProp.ShowInResults = True
      SearchProp.Value = Me.ReviewerRoleCodeString
      SearchSAS.Parameters.Add(SearchProp)

      SearchSAS.Search()
      Return SearchSAS.Results.Count > 0

   End Function

   ''' <summary>
   ''' Holds the commands built by the last successful Validate. It stays Nothing until Validate
   ''' sets it.
   ''' </summary>
   Private WithEvents oSaveSubmissionCommands As IRequestSet

   ''' <summary>
   ''' The stored commands are appended to the base set only when they exist and hold at least one
   ''' request.
   ''' </summary>
   Public Overrides Function GetCommands() As IRequestSet
      Dim c As IRequestSet = MyBase.GetCommands

      If Me.oSaveSubmissionCommands IsNot Nothing Then
         If Me.oSaveSubmissionCommands.Count > 0 Then
            c.Add(Me.oSaveSubmissionCommands)
         End If
      End If
      Return c
   End Function

   ''' <summary>
   ''' For a new row, the counters start from the reviewer's assignment totals. They go up by one
   ''' more when the reviewer's assignment list holds exactly one row and that row is INVITED. For
   ''' example, totals of 3 and 2 with one invited row give 4 and 3. Outside Add state, and with no
   ''' reviewer, the counters are left as they were.
   ''' </summary>
   Private Sub SetReachMaximumAllowReviewAssignment()

      If Me.AbstractCallSubmissionTypeReviewerInfo IsNot Nothing Then

         Dim oReviewers As API.AbstractInfo.IAbstractSubmissionReviewers
         oReviewers = Me.AbstractCallSubmissionTypeReviewerInfo.AbstractSubmissionReviewers


         If Me.ObjectState = BusinessObjectState.Add Then
            _CurrentAssignedSubmissionReviewer = Me.AbstractCallSubmissionTypeReviewerInfo.NumberOfAssignments
            _CurrentOpenAssignedSubmissionReviewer = Me.AbstractCallSubmissionTypeReviewerInfo.NumberOfOpenAssignments

            If oReviewers.Count = 1 AndAlso oReviewers(0).AssignmentStatusCodeString = "INVITED" Then
               _CurrentAssignedSubmissionReviewer = _CurrentAssignedSubmissionReviewer + 1
               _CurrentOpenAssignedSubmissionReviewer = _CurrentOpenAssignedSubmissionReviewer + 1
            End If

         End If

      End If

   End Sub

   ''' <summary>
   ''' The board must match the submission's organization, unit, call code and submission type, and
   ''' the member must be ACTIVE.
   ''' </summary>
   Private Function ValidateReviewerAsAbstractReviewBoardMember() As Boolean
      Dim oValid As Boolean = True

      If Me.AbstractCallSubmissionTypeReviewBoardInfo IsNot Nothing AndAlso Me.AbstractCallSubmissionTypeReviewBoardMemberInfo IsNot Nothing AndAlso Me.CustomerInfo IsNot Nothing Then
         oValid = Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewBoardInfo.OrganizationId, Me.AbstractSubmissionInfo.OrganizationId) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewBoardInfo.OrganizationUnitId, Me.AbstractSubmissionInfo.OrganizationUnitId) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallCode, Me.AbstractSubmissionInfo.AbstractCallCode) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewBoardInfo.SubmissionTypeCode, Me.AbstractSubmissionInfo.SubmissionTypeCode) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewBoardMemberInfo.ParticipationStatusCodeString, "ACTIVE")
      End If

      Return oValid
   End Function


   ''' <summary>
   ''' Applies the same scope match as the board check. In addition, the reviewer's customer ids
   ''' must equal this assignment's ids and the reviewer must be ACTIVE.
   ''' </summary>
   Private Function ValidateReviewerAsAbstractReviewer() As Boolean
      Dim oValid As Boolean = True

      If Me.AbstractCallSubmissionTypeReviewerInfo IsNot Nothing AndAlso Me.CustomerInfo IsNot Nothing Then
         oValid = Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.OrganizationId, Me.AbstractSubmissionInfo.OrganizationId) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.OrganizationUnitId, Me.AbstractSubmissionInfo.OrganizationUnitId) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.AbstractCallCode, Me.AbstractSubmissionInfo.AbstractCallCode) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.SubmissionTypeCode, Me.AbstractSubmissionInfo.SubmissionTypeCode) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.MasterCustomerId, Me.MasterCustomerId) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.SubCustomerId, Me.SubCustomerId) _
                           AndAlso Common.Utilities.StringsEqual(Me.AbstractCallSubmissionTypeReviewerInfo.ParticipationStatusCodeString, "ACTIVE")

      End If

      Return oValid
   End Function

   ''' <summary>
   ''' Both counters are written only by SetReachMaximumAllowReviewAssignment and read by the cap
   ''' asserts in Validate.
   ''' </summary>
   Private _CurrentAssignedSubmissionReviewer As Integer
   Private _CurrentOpenAssignedSubmissionReviewer As Integer

   Private Sub ValidateAssignmentStatusCode()
      ' The date is normally locked, so the lock is lifted just long enough to write the date,
      ' then restored.
      Me.ReadOnly("AssignmentStatusDate") = False

      Me.AssignmentStatusDate = Global.App.ServerDateTime.Date

      Me.ReadOnly("AssignmentStatusDate") = True
   End Sub

#End Region

#Region " Other Methods "

#End Region


#End Region

#End Region

End Class
End Namespace
