Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

	<Serializable>
	Public Class OrderShippingSimpleDetails
		Inherits CALNENIX.API.Generated.OrderInfo.OrderShippingSimpleDetails

		''' <summary>
		''' Creates a new object.
		''' </summary>
		Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
		''' <summary>
		''' Creates a new object.
		''' </summary>
		Public Sub New()
		End Sub

		''' <summary>
		''' Creates a new object.
		''' </summary>
		''' <param name="OrgId">The OrganizationId to use in the constructor.</param>
		''' <param name="OrgUnitId">The OrganizationUnitId to use in the constructor.</param>
		Public Sub New(OrgId As String, OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Creates a new object.
		''' </summary>
		''' <param name="Name">The name of the object to be created.</param>
		''' <param name="ParentObject">The reference to the parent object that owns this object.</param>
		Public Sub New(Name As String, ParentObject As IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		''' <summary>
		''' Descending order puts the latest period of a group first, so each previous row is the
		''' next period in time.
		''' </summary>
		Private Function SortCollection() As List(Of IOrderShippingSimpleDetail)
			Return (From oOrdShippingSimpleDetail As IOrderShippingSimpleDetail In Me
					Order By oOrdShippingSimpleDetail.SortedKey Descending, oOrdShippingSimpleDetail.EffectiveBeginDate Descending
					Select oOrdShippingSimpleDetail).ToList
		End Function

		Private Sub ValidateBeginEndDates()
			Dim oIOrderShippingSimpleDetail As IOrderShippingSimpleDetail = Nothing, lHasError As Boolean = False, oCol As List(Of IOrderShippingSimpleDetail)
			Dim lPrevOrgId As String = "", lPrevOUId As String = "", lPrevShipViaCode As String = ""
			Dim lPrevcountryCode As String = "", lPrevCalculationCode As String = ""
			Dim lPrevBeginDate As Date = Date.MinValue, lPrevEndDate As Date = Date.MinValue, lIsReset As Boolean = False

			'sort the collection.
			oCol = SortCollection()

			'first remove all previsouly added issues at order header collection
			If Me.ValidationIssues.Count > 0 Then
				' Walks backwards so removing an entry does not shift the ones still to visit.
				For iCtr As Integer = Me.ValidationIssues.Count - 1 To 0 Step -1
					Select Case True
						Case TypeOf Me.ValidationIssues(iCtr) Is InvalidEndDateSetupIssue,
								 TypeOf Me.ValidationIssues(iCtr) Is InvalidDateSetupIssue
							Me.ValidationIssues.Remove(Me.ValidationIssues(iCtr))
					End Select
				Next
			End If

			' Every row is checked, including a single row.
			If oCol.Count > 0 Then
				'loop over collection
				For iCtr As Integer = 0 To oCol.Count - 1
					oIOrderShippingSimpleDetail = oCol(iCtr)

					If oIOrderShippingSimpleDetail IsNot Nothing Then
						'first: reset the issue
						InvalidEndDateSetupIssue.Assert(False, oIOrderShippingSimpleDetail)
						With oIOrderShippingSimpleDetail

							' True when this row is in the same group as the previous, later row.
							' A group's first row compares against the last group's values, so it
							' gets False.
							lIsReset = (CALNENIX.Common.Utilities.StringsEqual(lPrevOrgId, .OrganizationId) AndAlso
												CALNENIX.Common.Utilities.StringsEqual(lPrevOUId, .OrganizationUnitId) AndAlso
												CALNENIX.Common.Utilities.StringsEqual(lPrevShipViaCode, .ShipViaCodeString) AndAlso
												CALNENIX.Common.Utilities.StringsEqual(lPrevcountryCode, .CountryCodeString) AndAlso
												CALNENIX.Common.Utilities.StringsEqual(lPrevCalculationCode, .ShippingCalculationCodeString))

							'first: check if the end date is missing, then adjust
							If lIsReset AndAlso .EffectiveEndDate = Nothing Then
								' Only a missing end date is filled. If the later period begins on
								' the 10th, this one ends on the 9th.
								oIOrderShippingSimpleDetail.EffectiveEndDate = lPrevBeginDate.AddDays(-1)
							End If

							'second: begin date should be prior the end date.
							If .EffectiveEndDate <> Nothing AndAlso
												 .EffectiveEndDate < .EffectiveBeginDate Then
								lHasError = True
								InvalidEndDateSetupIssue.Assert(lHasError, oIOrderShippingSimpleDetail)
							End If

							If lIsReset AndAlso Not lHasError Then
								'third: check the date is not colliding with the previous record
								lHasError = (lPrevEndDate <> Nothing AndAlso .EffectiveBeginDate > lPrevEndDate)

								If Not lHasError AndAlso .EffectiveEndDate <> Nothing Then
									' Ending on or after the later row's begin date overlaps it.
									' If the later row begins on the 10th, this row must end by
									' the 9th.
									lHasError = .EffectiveEndDate >= lPrevBeginDate
								End If
							End If

							' This also clears the issue on rows that pass.
							InvalidDateSetupIssue.Assert(lHasError, oIOrderShippingSimpleDetail)

							' Stops at the first bad row, so the rows after it keep their earlier
							' issue state.
							If lHasError Then Exit Sub

							If Not lIsReset Then
								lPrevOrgId = .OrganizationId
								lPrevOUId = .OrganizationUnitId
								lPrevShipViaCode = .ShipViaCodeString
								lPrevcountryCode = .CountryCodeString
								lPrevCalculationCode = .ShippingCalculationCodeString
							End If

							lPrevBeginDate = .EffectiveBeginDate
							lPrevEndDate = .EffectiveEndDate
						End With
					End If
				Next
			End If
		End Sub

		Protected Overrides Function Validate() As Boolean
			MyBase.Validate()

			'check the dates
			ValidateBeginEndDates()
			Return Me.IsValid
		End Function

		Public Overrides Function CreateNewDetail(ShipViaCode As String, CountryCode As String, CalculationCode As String) As IOrderShippingSimpleDetail
			Dim oOrdShipSimpleDetail As IOrderShippingSimpleDetail = AddNew()

			With oOrdShipSimpleDetail
				.ShipViaCode = .ShipViaCode.List(ShipViaCode).ToCodeObject
				.CountryCode = .CountryCode.List(CountryCode).ToCodeObject
				.ShippingCalculationCode = .ShippingCalculationCode.List(CalculationCode).ToCodeObject
				' Only the date part is kept and no end date is set. The new row stays open-ended
				' unless Validate finds a later period in its group.
				.EffectiveBeginDate = App.ServerDateTime.Date
			End With

			Return oOrdShipSimpleDetail
		End Function

	End Class
End Namespace
