' Extends a generated review process email record so that the role code to fill follows the
' staff-or-reviewer choice. REVIEWER makes the reviewer role code required and STAFF makes the
' staff role code required, while any other value leaves both optional. The same two assignments
' run in the property setter, after the row is built and after a fill, so the flags are right
' whether the code was set directly or loaded.
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports SharedInterfaces = CALNENIX.API.Interfaces
Imports CALNENIX.Common

Namespace AbstractInfo
<Serializable()> _
Public Class AbstractReviewProcessEmailBase
	Inherits Generated.AbstractInfo.AbstractReviewProcessEmailBase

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

	Public Overrides Property StaffOrReviewerCode() As CALNENIX.API.Core.ICode
		Get
			Return MyBase.StaffOrReviewerCode
		End Get
		Set(ByVal value As CALNENIX.API.Core.ICode)
			MyBase.StaffOrReviewerCode = value

			' Both flags are reassigned each time, so switching from REVIEWER to STAFF also clears
			' the old requirement.
			Required("ReviewerRoleCode") = Utilities.StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
			Required("StaffRoleCode") = Utilities.StringsEqual(StaffOrReviewerCodeString, "STAFF")
		End Set
	End Property

	Protected Overrides Sub BuildRow()
		MyBase.BuildRow()

		Required("ReviewerRoleCode") = Utilities.StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
		Required("StaffRoleCode") = Utilities.StringsEqual(StaffOrReviewerCodeString, "STAFF")
	End Sub

	Public Overrides Sub OnFillComplete()
		Dim oOriginalChangeNotificationChangeState As Boolean

		oOriginalChangeNotificationChangeState = DisableNotifyPropertyChange

		' Suppresses change notifications during the base fill and the required-flag updates, then
		' restores the caller's setting.
		DisableNotifyPropertyChange = True
		MyBase.OnFillComplete()

		'Set Required
		Required("ReviewerRoleCode") = Utilities.StringsEqual(StaffOrReviewerCodeString, "REVIEWER")
		Required("StaffRoleCode") = Utilities.StringsEqual(StaffOrReviewerCodeString, "STAFF")

		DisableNotifyPropertyChange = oOriginalChangeNotificationChangeState
	End Sub

End Class
End Namespace
