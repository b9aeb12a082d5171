' Adds business rules to the generated reviewer record of a submission type. A reviewer comes from
' an abstract reviewer, a committee member or submission type staff, and Validate checks each
' source that is present. Those checks also set ReviewerSourceCode and, for abstract reviewers,
' ReviewerRoleCode. Property setters keep the email, comments and committee customer IDs in step
' with the keys. BuildRow and OnFillComplete lock ReviewerSourceCode and ParticipationStatusDate,
' which only code writes after briefly unlocking them, and OnFillComplete also locks the status
' once the submission type has ended.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Text
Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace AbstractInfo

  <Serializable()>
  Public Class AbstractCallSubmissionTypeReviewer
    Inherits Generated.AbstractInfo.AbstractCallSubmissionTypeReviewer

#Region "Properties"

#Region "Overrides"
    ''' <summary>
    ''' After storing the key, the email and comments are refreshed from the related customer and
    ''' abstract reviewer, and set to empty strings when either lookup is absent.
    ''' </summary>
    Public Overrides Property MasterCustomerId() As String
      Get
        Return MyBase.MasterCustomerId
      End Get
      Set(ByVal Value As String)
        MyBase.MasterCustomerId = Value
        If (Me.CustomerInfo IsNot Nothing) Then
          Me.EmailAddress = Me.CustomerInfo.PrimaryEmailAddress
        Else
          Me.EmailAddress = ""
        End If

        If AbstractReviewerInfo IsNot Nothing Then
          Comments = AbstractReviewerInfo.Comments
        Else
          Comments = ""
        End If
      End Set
    End Property

    ''' <summary>
    ''' Mirrors MasterCustomerId; when the CommitteeMemberId setter changes both IDs, the refresh
    ''' done here, after SubCustomerId, is the one that remains.
    ''' </summary>
    Public Overrides Property SubCustomerId() As Integer
      Get
        Return MyBase.SubCustomerId
      End Get
      Set(ByVal Value As Integer)
        MyBase.SubCustomerId = Value
        If (Me.CustomerInfo IsNot Nothing) Then
          Me.EmailAddress = Me.CustomerInfo.PrimaryEmailAddress
        Else
          Me.EmailAddress = ""
        End If

        If AbstractReviewerInfo IsNot Nothing Then
          Comments = AbstractReviewerInfo.Comments
        Else
          Comments = ""
        End If
      End Set
    End Property

    ''' <summary>
    ''' Copies the committee and member customer IDs from the committee member, or blanks them when
    ''' none is found; since the customer IDs go through their overrides, email and comments are
    ''' refreshed as well.
    ''' </summary>
    Public Overrides Property CommitteeMemberId As Long
      Get
        Return MyBase.CommitteeMemberId
      End Get
      Set(ByVal Value As Long)
        MyBase.CommitteeMemberId = Value
        If CommitteeMemberInfo IsNot Nothing Then
          SourceCommitteeMasterCustomerId = CommitteeMemberInfo.CommitteeMasterCustomer
          SourceCommitteeSubCustomerId = CommitteeMemberInfo.CommitteeSubCustomer
          MasterCustomerId = CommitteeMemberInfo.MemberMasterCustomer
          SubCustomerId = CommitteeMemberInfo.MemberSubCustomer
        Else
          SourceCommitteeMasterCustomerId = ""
          SourceCommitteeSubCustomerId = 0
          MasterCustomerId = ""
          SubCustomerId = 0
        End If
      End Set
    End Property

#End Region


#End Region

#Region "Constructors"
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

    Public Sub New(ByVal Schema As API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

#End Region

#Region "MI.Workspace Interface"
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()

      'You cannot select reviewer source code
      [ReadOnly]("ReviewerSourceCode") = True

      'System sets date when approve or decline.
      [ReadOnly]("ParticipationStatusDate") = True
      ' CommitteeMemberId becomes required whenever a source committee customer ID is filled in,
      ' such as one copied by the CommitteeMemberId setter; an empty string leaves it optional.
      Required("CommitteeMemberId") = (SourceCommitteeMasterCustomerId.Length > 0)

    End Sub

    Public Overrides Sub OnFillComplete()
      DisableNotifyPropertyChange = True
      MyBase.OnFillComplete()

      'You cannot select reviewer source code
      [ReadOnly]("ReviewerSourceCode") = True

      'System sets date when approve or decline.
      [ReadOnly]("ParticipationStatusDate") = True

      Dim submissionTypeEndDate As Date
      ' The end date is taken from the parent submission type when the reviewer sits in one,
      ' otherwise from the related submission type record; if neither exists it keeps the default
      ' Date value.
      If (Not ParentObject Is Nothing) AndAlso (TypeOf ParentObject Is IAbstractCallSubmissionType) Then
        submissionTypeEndDate = CType(ParentObject, IAbstractCallSubmissionType).SubmissionTypeEndDate
      ElseIf AbstractCallSubmissionTypeInfo IsNot Nothing Then
        submissionTypeEndDate = AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate
      End If
      ' The status locks only when an end date is set and is before today's server date: yesterday
      ' locks it, today or later leaves it editable, and the default date never locks it.
      [ReadOnly]("ParticipationStatusCode") = (submissionTypeEndDate <> Nothing AndAlso submissionTypeEndDate < [Global].App.ServerDateTime.Date)

      Required("CommitteeMemberId") = (SourceCommitteeMasterCustomerId.Length > 0)
      DisableNotifyPropertyChange = False
    End Sub

    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()

      ' Unlike the customer ID setters, this leaves comments unchanged when there is no abstract
      ' reviewer.
      If AbstractReviewerInfo IsNot Nothing Then
        Comments = AbstractReviewerInfo.Comments
      End If
    End Sub

    Public Overrides Sub Validate()
      MyBase.Validate()

      ' Each expression passed to Assert is true exactly when its rule is broken; here that is
      ' only a customer that exists and is not active, so a missing customer is not reported by
      ' this line.
      InvalidReviewerIssue.Assert(Not (Me.CustomerInfo Is Nothing OrElse Me.CustomerInfo.IsCustomerActive), Me, "Customer")
      ' Flags a reviewer matching none of the three sources. The checks below each set
      ' ReviewerSourceCode when their source is present, so with several sources the last one
      ' checked, STAFF, is the value left.
      InvalidReviewerIssue.Assert(Not (AbstractReviewerInfo IsNot Nothing OrElse CommitteeMemberInfo IsNot Nothing OrElse AbstractCallSubmissionTypeStaffInfo IsNot Nothing), Me, "Reviewer")
      InvalidReviewerIssue.Assert(Not (ValidateReviewerAsAbstractReviewer()), Me, "AbstractReviewer")
      InvalidReviewerIssue.Assert(Not (Me.CommitteeInfo Is Nothing OrElse Me.CommitteeInfo.IsCustomerActive), Me, "Committee")
      InvalidReviewerIssue.Assert(Not (ValidateReviewerAsCommitteeMember()), Me, "CommitteeMember")
      InvalidReviewerIssue.Assert(Not (ValidateReviewerAsStaff()), Me, "Staff")
      ValidateDates()
      ValidateParticipationStatusCode()
    End Sub

#End Region

#Region "Private Method"

    ''' <summary>
    ''' Returns True when there is no abstract reviewer or no submission type to check. Otherwise
    ''' the reviewer needs at least one term, and after the terms are filled with this filter at
    ''' least one must match. The first matching term supplies ReviewerRoleCode, and the source
    ''' becomes REVIEWER.
    ''' </summary>
    Private Function ValidateReviewerAsAbstractReviewer() As Boolean
      Dim blnReturn As Boolean = True
      Dim Mother As IAbstractReviewerTerm = Nothing

      If (AbstractReviewerInfo IsNot Nothing AndAlso AbstractCallSubmissionTypeInfo IsNot Nothing) Then
        blnReturn = AbstractReviewerInfo.AbstractReviewerTerms.Count > 0
        If blnReturn Then
          ' at least one AbstractReviewerTerms must exist
          ' must have a date (active) overlap between the reviewer terms and the submission type begin/end dates
          Dim strFilter As New StringBuilder
          With strFilter
            .Append("MASTER_CUSTOMER_ID='")
            ' Single quotes are doubled, so an ID such as A'B is written as 'A''B' inside the
            ' filter.
            .Append(Replace(AbstractReviewerInfo.MasterCustomerId, "'", "''"))
            .Append("' and Sub_CUSTOMER_ID=")
            .Append(AbstractReviewerInfo.SubCustomerId)

            ' A submission type approved for ALL accepts any term; otherwise a term must be
            ' approved for that same code or for ALL.
            If AbstractCallSubmissionTypeInfo.ReviewerApprovedForCodeString <> "ALL" Then
              .Append(" and (REVIEWER_APPROVED_FOR_CODE='")
              .Append(Replace(AbstractCallSubmissionTypeInfo.ReviewerApprovedForCodeString, "'", "''"))
              .Append("' OR REVIEWER_APPROVED_FOR_CODE = 'ALL') ")
            End If

            'if submisstion type passed, the Begind date must <= Current date.
            If [Global].ServerDateTime.Date > AbstractCallSubmissionTypeInfo.SubmissionTypeStartDate Then
              .Append(" and ")
              .Append(" BEGIN_DATE <= ")
              .Append(String.Format("'{0}'", CALNENIX.Common.Functions.InvariantDateFormat([Global].ServerDateTime.Date)))

            Else
              .Append(" and ")
              .Append(" BEGIN_DATE <= ")
              .Append(String.Format("'{0}'", CALNENIX.Common.Functions.InvariantDateFormat(AbstractCallSubmissionTypeInfo.SubmissionTypeStartDate)))
            End If

            '-- and (End Date >= Sub Type End Date or End Date is null)
            If AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate <> CDate(Nothing) Then
              '(EndDate > current date and EndDate > Scubmissin type end date
              .Append(" AND (END_DATE >= ")
              .Append(String.Format("'{0}'", CALNENIX.Common.Functions.InvariantDateFormat(AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate)))
              .Append(" OR END_DATE IS NULL) ")
            End If

          End With

          AbstractReviewerInfo.AbstractReviewerTerms.Fill(True, New FilterItem(strFilter.ToString), False, False)
          If AbstractReviewerInfo.AbstractReviewerTerms.Count = 0 Then
            blnReturn = False
          Else
            Mother = AbstractReviewerInfo.AbstractReviewerTerms(0)

            ReviewerRoleCode = ReviewerRoleCode.List(Mother.ReviewerRoleCodeString).ToCodeObject
            ' ReviewerSourceCode is read-only for users, so it is unlocked only for this
            ' assignment and locked again right after; the committee and staff checks use the same
            ' pattern.
            [ReadOnly]("ReviewerSourceCode") = False
            ReviewerSourceCode = ReviewerSourceCode.List("REVIEWER").ToCodeObject
            [ReadOnly]("ReviewerSourceCode") = True


          End If
        End If

      End If

      Return blnReturn
    End Function

    ''' <summary>
    ''' Passes when the member status is ACTIVE, it began on or before today, and its end date is
    ''' unset or on or after today. The source becomes COMMITTEE whenever both records exist, even
    ''' if the check fails.
    ''' </summary>
    Private Function ValidateReviewerAsCommitteeMember() As Boolean
      Dim blnReturn As Boolean = True
      If (Me.CommitteeInfo IsNot Nothing AndAlso CommitteeMemberInfo IsNot Nothing) Then
        blnReturn = StringsEqual(CommitteeMemberInfo.ParticipationStatusCodeString, "ACTIVE") AndAlso _
                    CommitteeMemberInfo.BeginDate <= [Global].App.ServerDateTime.Date AndAlso _
                    (CommitteeMemberInfo.EndDate = Nothing OrElse _
                    CommitteeMemberInfo.EndDate >= [Global].App.ServerDateTime.Date)
        [ReadOnly]("ReviewerSourceCode") = False
        ReviewerSourceCode = ReviewerSourceCode.List("COMMITTEE").ToCodeObject
        [ReadOnly]("ReviewerSourceCode") = True
      End If
      Return blnReturn
    End Function

    Private Function ValidateReviewerAsStaff() As Boolean
      Dim blnReturn As Boolean = True
      ' Any staff record present sets the source to STAFF, whatever its active flag.
      If AbstractCallSubmissionTypeStaffInfo IsNot Nothing Then
        'If the staff not Active, the reviewer cannot be used.
        blnReturn = AbstractCallSubmissionTypeStaffInfo.ActiveFlag
        [ReadOnly]("ReviewerSourceCode") = False
        ReviewerSourceCode = ReviewerSourceCode.List("STAFF").ToCodeObject
        [ReadOnly]("ReviewerSourceCode") = True
      End If
      Return blnReturn
    End Function

    ''' <summary>
    ''' Each rule is skipped without a submission type, and the upper bound also when no end date is
    ''' set. With a start on day 10 and an end on day 20, an appointment on day 9 breaks the first
    ''' rule and one on day 21 breaks the second.
    ''' </summary>
    Private Sub ValidateDates()
      'AppointmentDate must be >= SubmissionTypeStartDate
      Dim blnReturn As Boolean
      blnReturn = Not (AbstractCallSubmissionTypeInfo Is Nothing OrElse _
                   AppointmentDate >= AbstractCallSubmissionTypeInfo.SubmissionTypeStartDate)
      InvalidCallDateIssue.Assert(blnReturn, Me, "AppointmentDate < SubmissionTypeStartDate")

      'AppointmentDate must be <= SubmissionTypeEndDate if not emtpy
      blnReturn = Not (AbstractCallSubmissionTypeInfo Is Nothing OrElse _
                   AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate = Nothing OrElse _
                   AppointmentDate <= AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate)
      InvalidCallDateIssue.Assert(blnReturn, Me, "AppointmentDate > SubmissionTypeEndDate")
    End Sub

    Private Sub ValidateParticipationStatusCode()
      ' Existing rows get today's server date when their status changed. New rows keep theirs.
      If Not Me.IsNewObjectFlag AndAlso IsPropertyValueChanged("ParticipationStatusCode") Then

        [ReadOnly]("ParticipationStatusDate") = False
        'Means when APPROVED and DECLINE the System generats the date and tiem
        ParticipationStatusDate = [Global].App.ServerDateTime.Date
        [ReadOnly]("ParticipationStatusDate") = True
      End If
    End Sub

    ''' <summary>
    ''' Looks for ABS_SUBMISSION_REVIEWER rows for this customer under ABS_SUBMISSION rows of the
    ''' same organization, unit, call and submission type. Only if one exists is the search repeated
    ''' with ASSIGNMENT_STATUS_CODE REQUESTED added, so True means a requested assignment exists.
    ''' </summary>
    Private Function IsSubmissionReviewerExists() As Boolean
      Dim blnReturn As Boolean = False
      Dim hshParentKeys As New Hashtable
      Dim hstCurrentKeys As New Hashtable

      hshParentKeys.Add("ORG_ID", OrganizationId)
      hshParentKeys.Add("ORG_UNIT_ID", OrganizationUnitId)
      hshParentKeys.Add("ABS_CALL_CODE", AbstractCallCode)
      hshParentKeys.Add("SUBMISSION_TYPE_CODE", SubmissionTypeCode)

      hstCurrentKeys.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
      hstCurrentKeys.Add("SUB_CUSTOMER_ID", SubCustomerId)

      blnReturn = AbstractCommon.IsRelatedRecordExists("ABS_SUBMISSION", "ABS_SUBMISSION_REVIEWER", _
                                                       New String() {"ABS_SUBMISSION_ID"}, _
                                                        hshParentKeys, hstCurrentKeys)
      'If needed check if any invited ABS_SUBMISSION_REVIEWER
      If blnReturn Then
        hstCurrentKeys.Add("ASSIGNMENT_STATUS_CODE", "REQUESTED")
        blnReturn = AbstractCommon.IsRelatedRecordExists("ABS_SUBMISSION", "ABS_SUBMISSION_REVIEWER", _
                                                         New String() {"ABS_SUBMISSION_ID"}, _
                                                          hshParentKeys, hstCurrentKeys)
      Else
        blnReturn = False
      End If

      Return blnReturn

    End Function

#End Region


  End Class
End Namespace
