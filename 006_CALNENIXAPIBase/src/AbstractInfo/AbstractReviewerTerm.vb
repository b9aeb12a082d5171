' Extends a generated reviewer term with derived status and delete rules. ActiveFlag and IsCurrent
' test the term dates against the server clock. CanDelete blocks removal of a saved term while the
' same customer is still an award program reviewer or an abstract call submission type reviewer,
' using lookups cached per object. Validation rejects an end date before the begin date.
Option Strict On
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports SharedInterfaces = CALNENIX.API.Interfaces
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractReviewerTerm
	Inherits Generated.AbstractInfo.AbstractReviewerTerm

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

	Public Overrides ReadOnly Property ActiveFlag() As Boolean
		Get
			' Date.MinValue stands for an open end. The full timestamp is compared, so an end at
			' midnight today already counts as past; apart from the dates, the term must also be
			' APPOINTED and available.
			If ((BeginDate > App.ServerDateTime) OrElse ((EndDate <> Date.MinValue) AndAlso (EndDate <= App.ServerDateTime)) OrElse ((Not Utilities.StringsEqual(ReviewerAppointmentCodeString, "APPOINTED")) OrElse (Not AvailableFlag))) Then
				Return False
			End If
			Return True
		End Get
	End Property

	Public Overrides ReadOnly Property IsCurrent() As Boolean
		Get
			' New terms always count as current. Saved terms compare against today's date only and
			' the end must be strictly earlier, so with EndDate today at midnight and the clock at
			' 10:00, IsCurrent is True while ActiveFlag is False.
			If Not IsNewObjectFlag AndAlso ((BeginDate > App.ServerDateTime.Date) OrElse ((EndDate <> Date.MinValue) AndAlso (EndDate < App.ServerDateTime.Date))) Then
				Return False
			End If
			Return True
		End Get
	End Property

	Public Overrides ReadOnly Property CustomerLastFirstName() As String
		Get
			If CustomerInfo IsNot Nothing Then
				Return CustomerInfo.LastFirstName
			End If
			Return String.Empty
		End Get
	End Property

	Public Overrides ReadOnly Property CanDelete() As Boolean
		Get
			Dim oAwardReviewerExist, oAbstractTypeReviewerExist As Boolean

			If Not IsNewObjectFlag Then
				oAwardReviewerExist = Me.AwardProgramReviewerExist
				DeleteAbstractObjectIssue.Assert(oAwardReviewerExist, Me, "AwardProgramReviewerExist", "Awards Reviewer exist, cannot delete this record.")
				' The second lookup runs only when no award reviewer was found, so each call
				' raises at most one delete issue.
				If Not oAwardReviewerExist Then
					oAbstractTypeReviewerExist = Me.AbstractCallSubmissionTypeReviewerExist
					DeleteAbstractObjectIssue.Assert(oAbstractTypeReviewerExist, Me, "AbstractCallSubmissionTypeReviewerExist", "Abstract Call Submission Reviewer exist, cannot delete this record.")
				End If
			End If

			' New terms skip both lookups and depend only on the base rule.
			If (MyBase.CanDelete = False) OrElse (oAwardReviewerExist) OrElse (oAbstractTypeReviewerExist) Then
				Return False
			End If

			Return True

		End Get
	End Property

	Private _AwardProgramReviewerExist As Boolean?
	Private ReadOnly Property AwardProgramReviewerExist() As Boolean
		Get
			' The lookup runs once per object, and later reads reuse the cached answer even if the
			' customer ids change.
			If Not _AwardProgramReviewerExist.HasValue Then
				Dim oAwardProgramReviewer_Collection As New Hashtable

				oAwardProgramReviewer_Collection.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
				oAwardProgramReviewer_Collection.Add("SUB_CUSTOMER_ID", SubCustomerId)

				_AwardProgramReviewerExist = AwardInfo.AwardCommon.IsRecordExist("AWD_PROGRAM_REVIEWER", oAwardProgramReviewer_Collection, Nothing)
			End If
			Return _AwardProgramReviewerExist.GetValueOrDefault(False)
		End Get
	End Property

	Private _AbstractCallSubmissionTypeReviewerExist As Boolean?
	Private ReadOnly Property AbstractCallSubmissionTypeReviewerExist() As Boolean
		Get
			If Not _AbstractCallSubmissionTypeReviewerExist.HasValue Then
				Dim oAbsCallSubmissionTypeReviewer_Collection As New Hashtable

				oAbsCallSubmissionTypeReviewer_Collection.Add("MASTER_CUSTOMER_ID", MasterCustomerId)
				oAbsCallSubmissionTypeReviewer_Collection.Add("SUB_CUSTOMER_ID", SubCustomerId)

				_AbstractCallSubmissionTypeReviewerExist = AwardInfo.AwardCommon.IsRecordExist("ABS_CALL_SUBMISSION_TYPE_REVIEWER", oAbsCallSubmissionTypeReviewer_Collection, Nothing)
			End If
			Return _AbstractCallSubmissionTypeReviewerExist.GetValueOrDefault(False)
		End Get
	End Property

	Public Overrides Sub Validate()
		MyBase.Validate()

		' Only a set end date is checked, and an end equal to the begin date is allowed.
		InvalidReviewerDateIssue.Assert(
			(EndDate <> Date.MinValue) AndAlso (EndDate < BeginDate),
			Me, "EndDate < BeginDate")

	End Sub

End Class
End Namespace
