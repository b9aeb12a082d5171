' Extends a generated abstract reviewer record. Choosing a committee member copies the committee
' and member customer ids from the member's info, briefly unlocking the two source committee
' fields that BuildRow locks. Defaults take the organization from the business context, and
' validation checks the reviewer customer and the committee.
Option Strict On
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports SharedInterfaces = CALNENIX.API.Interfaces
Imports CALNENIX.Common

Namespace AbstractInfo
	<Serializable()> _
	Public Class AbstractReviewer
		Inherits Generated.AbstractInfo.AbstractReviewer

#Region " Constructors "

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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

		'/ <summary>
		'/ Propertyname: CommitteeMemberId
		'/   DataType:   Int64
		'/ </summary>
		Public Overrides Property CommitteeMemberId() As Int64
			Get
				Return MyBase.CommitteeMemberId
			End Get
			Set(ByVal value As Int64)
				MyBase.CommitteeMemberId = value

				' The source committee fields are read-only except during this copy; if no member
				' info is found, they keep their previous values.
				SetReadOnlyFields(False)
				If CommitteeMemberInfo IsNot Nothing Then
					SourceCommitteeMasterCustomer = CommitteeMemberInfo.CommitteeMasterCustomer
					SourceCommitteeSubCustomer = CommitteeMemberInfo.CommitteeSubCustomer
					MasterCustomerId = CommitteeMemberInfo.MemberMasterCustomer
					SubCustomerId = CommitteeMemberInfo.MemberSubCustomer
				End If
				SetReadOnlyFields(True)
			End Set
		End Property

		Public Overrides ReadOnly Property MasterSubId() As String
			Get
				' No master id gives an empty string rather than a lone separator; otherwise
				' master A1 and sub 0 give A1-0.
				If String.IsNullOrEmpty(MasterCustomerId) Then
					Return String.Empty
				End If

				Return String.Format("{0}-{1}", MasterCustomerId, SubCustomerId)
			End Get
		End Property

		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()

			SetReadOnlyFields(True)
		End Sub

		Public Overrides Sub SetDefaults()
			MyBase.SetDefaults()

			OrganizationId = BusinessContext.OrgId
			OrganizationUnitId = BusinessContext.OrgUnitId
		End Sub

		Public Overrides Sub Validate()
			MyBase.Validate()

			' Flags the reviewer when the customer is missing, is not record type I, or is
			' inactive.
			InvalidAbstractReviewerIssue.Assert(
				(CustomerInfo Is Nothing) OrElse
				(
					(CustomerInfo.RecordType <> "I") OrElse
					(CustomerInfo.IsCustomerActive = False)
				),
				Me, "Reviewer")

			' A missing committee is not flagged; only an inactive one is.
			InvalidAbstractReviewerIssue.Assert(
				(CommitteeInfo IsNot Nothing) AndAlso
				(CommitteeInfo.IsCustomerActive = False),
				Me, "Committee")
		End Sub

		Private Sub SetReadOnlyFields(ByVal oReadOnly As Boolean)
			[ReadOnly]("SourceCommitteeMasterCustomer") = oReadOnly
			[ReadOnly]("SourceCommitteeSubCustomer") = oReadOnly
		End Sub

	End Class
End Namespace
