Imports CALNENIX.API.AbstractInfo
Imports CALNENIX.Common
Imports CALNENIX.API.Core
Imports System.Collections.Specialized

Namespace AbstractInfo
	<Serializable>
	Public Class AbstractCallSubmissionTypeReviewBoardMember
		Inherits CALNENIX.API.Generated.AbstractInfo.AbstractCallSubmissionTypeReviewBoardMember

#Region "Constructors/Dispose"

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

#End Region

        ''' <summary>
        ''' The primary email is copied from the customer resolved by both ids. It is cleared when
        ''' no customer resolves.
        ''' </summary>
        Public Overrides Property MasterCustomerId() As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(ByVal value As String)
                MyBase.MasterCustomerId = value
                If CustomerInfo IsNot Nothing Then
                    EmailAddress = CustomerInfo.PrimaryEmailAddress
                Else
                    EmailAddress = ""
                End If
            End Set
        End Property

        ''' <summary>
        ''' The sub id is half of the customer key, so changing it refreshes the email as well.
        ''' </summary>
        Public Overrides Property SubCustomerId() As Integer
            Get
                Return MyBase.SubCustomerId
            End Get
            Set(ByVal value As Integer)
                MyBase.SubCustomerId = value
                If CustomerInfo IsNot Nothing Then
                    EmailAddress = CustomerInfo.PrimaryEmailAddress
                Else
                    EmailAddress = ""
                End If
            End Set
        End Property

        ''' <summary>
        ''' The master id is set before the sub id. Each assignment goes through its own setter, so
        ''' the email finally comes from the complete new pair. Clearing the member resets all four
        ''' ids.
        ''' </summary>
        Public Overrides Property CommitteeMemberId() As Long
            Get
                Return MyBase.CommitteeMemberId
            End Get
            Set(ByVal value As Long)
                MyBase.CommitteeMemberId = value
                If CommitteeMemberInfo IsNot Nothing Then
                    SourceCommitteeMasterCustomerId = CommitteeMemberInfo.CommitteeMasterCustomer()
                    SourceCommitteeSubCustomerId = CommitteeMemberInfo.CommitteeSubCustomer()
                    MasterCustomerId = CommitteeMemberInfo.MemberMasterCustomer()
                    SubCustomerId = CommitteeMemberInfo.MemberSubCustomer()
                Else
                    SourceCommitteeMasterCustomerId = ""
                    SourceCommitteeSubCustomerId = 0
                    MasterCustomerId = ""
                    SubCustomerId = 0
                End If
            End Set
        End Property

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' ParticipationStatusDate is never edited directly. Only
            ' ValidateParticipationStatusCode writes it, and it unlocks the field just for that
            ' write.
            Me.ReadOnly("ParticipationStatusDate") = True
            ' set the required properties
            Me.Required("CommitteeMemberId") = SourceCommitteeMasterCustomerId.Length > 0
        End Sub

        Public Overrides Sub OnFillComplete()
            ' Notifications stay off while the field flags are reapplied after loading.
            DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            Me.ReadOnly("ParticipationStatusDate") = True

            ' set the required properties
            Me.Required("CommitteeMemberId") = SourceCommitteeMasterCustomerId.Length > 0
            DisableNotifyPropertyChange = False
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            InvalidReviewBoardMemberIssue.Assert((CustomerInfo IsNot Nothing AndAlso Not CustomerInfo.IsCustomerActive), Me, "Customer")
            ' The member must resolve to at least one of these: an abstract reviewer for the
            ' board's organization and unit, a committee member, or a reviewer of this submission
            ' type.
            InvalidReviewBoardMemberIssue.Assert((GetAbstractReviewerInfo() Is Nothing AndAlso CommitteeMemberInfo Is Nothing AndAlso GetAbstractCallSubmissionTypeReviewerInfo() Is Nothing), Me, "BoardMember")
            ' Each helper returns True when its record is absent. An issue is raised only for a
            ' record that is found but invalid.
            InvalidReviewBoardMemberIssue.Assert(Not ValidateReviewBoardMemberAsAbstractReviewer(), Me, "AbstractReviewer")
            InvalidReviewBoardMemberIssue.Assert(Not ValidateReviewBoardMemberAsAbstractCallSubmissionTypeReviewer(), Me, "AbstractCallSubmissionTypeReviewer")
            InvalidReviewBoardMemberIssue.Assert((CommitteeInfo IsNot Nothing AndAlso Not CommitteeInfo.IsCustomerActive), Me, "Committee")
            InvalidReviewBoardMemberIssue.Assert(Not ValidateReviewBoardMemberAsCommitteeMember(), Me, "CommitteeMember")
            ValidateDates()

            ' The date is stamped with the server date at validation time, not at the time the
            ' status was edited.
            ValidateParticipationStatusCode()

        End Sub

        Private Sub ValidateParticipationStatusCode()
            If IsPropertyValueChanged("ParticipationStatusCode") Then
                Me.ReadOnly("ParticipationStatusDate") = False
                ParticipationStatusDate = App.ServerDateTime.Date()
                Me.ReadOnly("ParticipationStatusDate") = True
            End If
        End Sub

        ' ABS: add AbstractCallSubmissionTypeReviewBoardMember Validation
        ' The selected member must have an abstract reviewer with an active Abstract Reviewer record for the specific Organization and Organization Unit of this Abstract Call Submission Type.
        ' The member must also have an abstract call submission type reviewer record of this Call Submission Type with a Participation Status of Active.
        ' The Abstract Reviewer Record must contain an Abstract Reviewer Term Record indicating that the Reviewer is approved for this SubmissionTypeCode.
        Private Function GetAbstractReviewerInfo() As IAbstractReviewer
            ' The match uses only the board's organization and unit. The result is Nothing when no
            ' board or no reviewers are loaded.
            Dim objAbstractReviewer As IAbstractReviewer = Nothing
            ' make sure that there is an abstract call submission type review board record and there abstract reviewers
            If AbstractCallSubmissionTypeReviewBoardInfo IsNot Nothing AndAlso AbstractReviewersInfo.Count > 0 Then
                ' generate the key to find the abstract reviewer
                Dim lsdKey As New ListDictionary
                With lsdKey
                    .Add("OrganizationId", AbstractCallSubmissionTypeReviewBoardInfo.OrganizationId)
                    .Add("OrganizationUnitId", AbstractCallSubmissionTypeReviewBoardInfo.OrganizationUnitId)
                End With
                objAbstractReviewer = AbstractReviewersInfo.FindObject(lsdKey)
            End If
            Return objAbstractReviewer
        End Function

        Private Function GetAbstractCallSubmissionTypeReviewerInfo() As IAbstractCallSubmissionTypeReviewer
            ' The match uses this row's master and sub customer ids against the reviewers of the
            ' board's submission type.
            Dim objAbstractCallSubmissionTypeReviewer As IAbstractCallSubmissionTypeReviewer = Nothing
            ' make sure that there is an abstract call submission type review board record and there customer record
            If AbstractCallSubmissionTypeReviewBoardInfo IsNot Nothing AndAlso AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo IsNot Nothing AndAlso AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeReviewers.Count > 0 Then
                ' generate the key to find the abstract call submission type reviewer
                Dim lsdKey As New ListDictionary
                With lsdKey
                    .Add("MasterCustomerId", MasterCustomerId)
                    .Add("SubCustomerId", SubCustomerId)
                End With
                objAbstractCallSubmissionTypeReviewer = AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo.AbstractCallSubmissionTypeReviewers.FindObject(lsdKey)
            End If
            Return objAbstractCallSubmissionTypeReviewer
        End Function

        ' this method validates a board member if it is an abstract reviewer 
        Private Function ValidateReviewBoardMemberAsAbstractReviewer() As Boolean
            Dim blnValidReviewBoard As Boolean = True
            Dim objAbstractReviewer As IAbstractReviewer = GetAbstractReviewerInfo()
            If objAbstractReviewer IsNot Nothing AndAlso AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo IsNot Nothing Then
                ' make sure that the abstract reviewer has at lease one review board term
                blnValidReviewBoard = (objAbstractReviewer.AbstractReviewerTerms.Count > 0)
                ' The reviewer passes only when an active term exists whose approved-for code
                ' equals the submission type's ReviewerApprovedForCode.
                Dim lsdKey As New ListDictionary
                With lsdKey
                    .Add("ReviewerApprovedForCode", AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo.ReviewerApprovedForCodeString)
                    .Add("ActiveFlag", True)
                End With
                ' try to find a valid review board term
                blnValidReviewBoard = (objAbstractReviewer.AbstractReviewerTerms.FindObject(lsdKey) IsNot Nothing)
            End If
            Return blnValidReviewBoard
        End Function

        ' this method validates a board member if it is an abstract call submission type reviewer 
        Private Function ValidateReviewBoardMemberAsAbstractCallSubmissionTypeReviewer() As Boolean
            ' The check passes when the member has no reviewer record for this submission type.
            Dim blnValidAbstractCallSubmissionTypeReviewer As Boolean = True
            If GetAbstractCallSubmissionTypeReviewerInfo() IsNot Nothing Then
                ' make sure that the abstract reviewer has Active participation status
                blnValidAbstractCallSubmissionTypeReviewer = Utilities.StringsEqual(GetAbstractCallSubmissionTypeReviewerInfo().ParticipationStatusCodeString, "ACTIVE")
            End If
            Return blnValidAbstractCallSubmissionTypeReviewer
        End Function

        ' this method validates a board member if it is a committee member 
        Private Function ValidateReviewBoardMemberAsCommitteeMember() As Boolean
            ' The check passes when either the committee or the member record is missing. An
            ' EndDate of DateTime.MinValue means the membership has no end.
            Dim blnValidCommitteeReviewer As Boolean = True
            ' make sure that there is a committee 
            If CommitteeInfo IsNot Nothing AndAlso CommitteeMemberInfo IsNot Nothing Then
                ' ABS: add AbstractCallSubmissionTypeReviewBoardMember Validation abstract reviewer must have an active committee member record. 
                blnValidCommitteeReviewer = (Utilities.StringsEqual(CommitteeMemberInfo.ParticipationStatusCodeString, "ACTIVE") AndAlso CommitteeMemberInfo.BeginDate <= App.ServerDateTime.Date AndAlso (CommitteeMemberInfo.EndDate = DateTime.MinValue OrElse CommitteeMemberInfo.EndDate >= App.ServerDateTime.Date))
            End If
            Return blnValidCommitteeReviewer
        End Function

        ' this method validates the contact date and the start and end of the submission type
        Private Sub ValidateDates()
            ' ABS: add AbstractCallSubmissionTypeReviewBoardMember Validation
            InvalidCallDateIssue.Assert((AbstractCallSubmissionTypeReviewBoardInfo IsNot Nothing AndAlso AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo IsNot Nothing AndAlso AppointmentDate < AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo.SubmissionTypeStartDate), Me, "AppointmentDate < SubmissionTypeStartDate")
            ' An end date of DateTime.MinValue means no end, so only the start bound applies. Both
            ' checks are skipped when the board or submission type is not loaded.
            InvalidCallDateIssue.Assert((AbstractCallSubmissionTypeReviewBoardInfo IsNot Nothing AndAlso AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo IsNot Nothing AndAlso AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate <> DateTime.MinValue AndAlso AppointmentDate > AbstractCallSubmissionTypeReviewBoardInfo.AbstractCallSubmissionTypeInfo.SubmissionTypeEndDate), Me, "AppointmentDate > SubmissionTypeEndDate")
        End Sub
    End Class
End Namespace
