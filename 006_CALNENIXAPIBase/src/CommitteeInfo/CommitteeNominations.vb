' Serializable nomination collection that fills through the base with True. During validation it
' sets NominationCode on each added or changed nomination from which customer fields and appointed
' date are filled, then defers to the base Validate.
Imports CALNENIX.API.CommitteeInfo
Namespace CommitteeInfo
<Serializable()>
Public Class CommitteeNominations
	Inherits Generated.CommitteeInfo.CommitteeNominations

#Region " Constructors "

	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub

	Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub

#End Region

#Region " Base Class Method Overrides "

	Public Overrides Sub Fill()
		MyBase.Fill(True)
	End Sub

#End Region

#Region " Public Methods "

	Protected Overrides Function Validate() As Boolean

		Dim mbr As ICommitteeNomination

		For Each mbr In Me
			With mbr
				Select Case CType(mbr, Core.IBusinessObject).ObjectState

					Case Enumerations.BusinessObjectState.AddNew, Enumerations.BusinessObjectState.Changed

						' #12:00:00 AM# equals the default Date, so it means no appointed date.
						' For example, a nomination with a suggesting customer, no nominating
						' customer and no appointed date gets the Suggestions code.
						If Not mbr.SuggestedByCustomer Is Nothing AndAlso mbr.NominatedByCustomer Is Nothing AndAlso mbr.AppointedDate = #12:00:00 AM# Then
							mbr.NominationCode = mbr.NominationCode.List("Suggestions").ToCodeObject
						End If
						If Not mbr.NominatedByCustomer Is Nothing AndAlso mbr.AppointedDate = #12:00:00 AM# Then
							mbr.NominationCode = mbr.NominationCode.List("Nominations").ToCodeObject
						End If
						' Once a nominating customer is present, the appointed date alone chooses
						' between Nominations and Appointments. Rows with neither customer keep
						' their code.
						If Not mbr.NominatedByCustomer Is Nothing AndAlso mbr.AppointedDate <> #12:00:00 AM# Then
							mbr.NominationCode = mbr.NominationCode.List("Appointments").ToCodeObject
						End If

				End Select
			End With
		Next

		Return MyBase.Validate()

	End Function

#End Region

End Class
End Namespace
