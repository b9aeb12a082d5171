' Checks and adjusts the effective date ranges of an order's VAT tax rows when the collection
' validates. Validate clears the cached sort, then IsDatesValid walks the sorted rows and raises
' InvalidDateIssue on the first bad row. Only if that pass succeeds does UpdateEndDates walk the
' same cached list and chain each row's end date to the next later row's begin date. Both walks
' rely on the shared sort order and group rows by organization, unit, country and VAT category.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo

	<Serializable>
	Public Class OrderVATTaxes
		Inherits CALNENIX.API.Generated.OrderInfo.OrderVATTaxes

		Private _FilledKeyList As ArrayList

		''' <summary>
		''' Rows sorted by GetSortedData, reused by both walks within one Validate call.
		''' </summary>
		Private _SortedVATTaxes As List(Of IBusinessObject)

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

		Protected Overrides Function Validate() As Boolean
			MyBase.Validate()

			' Dropping the cache makes the sort reflect rows added, removed or edited since the
			' last validation.
			_SortedVATTaxes = Nothing
			' End dates are rewritten only when no date issue was found, so a bad setup is left as
			' entered.
			If IsDatesValid() Then
				UpdateEndDates()
			End If
			Return Me.IsValid
		End Function


		Private Function GetSortedData() As List(Of IBusinessObject)
			If _SortedVATTaxes Is Nothing Then
				' All keys ascend, so reading the list from the end yields each group's rows from
				' latest begin date to earliest.
				_SortedVATTaxes = GetSortedList(New ISortPropertyInfo() {
					New SortPropertyInfo("OrganizationUnitId", Enumerations.SortDirection.Ascending),
					New SortPropertyInfo("OrganizationId", Enumerations.SortDirection.Ascending),
					New SortPropertyInfo("OrganizationUnitId", Enumerations.SortDirection.Ascending),
					New SortPropertyInfo("CountryCode", Enumerations.SortDirection.Ascending),
					New SortPropertyInfo("VATCategoryCode", Enumerations.SortDirection.Ascending),
					New SortPropertyInfo("EffectiveBeginDate", Enumerations.SortDirection.Ascending)})
			End If

			Return _SortedVATTaxes
		End Function


		Private Function IsDatesValid() As Boolean
			Dim lPrevDate As Date
			Dim IsValid As Boolean = True
			Dim ValidationKey As String = String.Empty
			Dim VAT As IOrderVATTax
			If GetSortedData.Count > 0 Then
				Dim lOrgId As String = ""
				Dim lOrgUnitId As String = ""
				Dim lCountryCode As String = ""
				Dim lVATCategoryCode As String = ""

				For iCtr As Integer = GetSortedData.Count - 1 To 0 Step -1
					VAT = CType(GetSortedData.Item(iCtr), IOrderVATTax)

					' Clears any date issue left on this row by an earlier validation before the
					' row is rechecked.
					InvalidDateIssue.Assert(False, VAT, ValidationKey)

					' Any change in the four keys starts a new group. Resetting lPrevDate to
					' Nothing (Date.MinValue) marks the current row as its group's latest.
					If lOrgId = VAT.OrganizationId AndAlso
								lOrgUnitId = VAT.OrganizationUnitId AndAlso
								lCountryCode = VAT.CountryCodeString AndAlso
								lVATCategoryCode = VAT.VATCategoryCodeString Then
					Else
						lPrevDate = Nothing
					End If

					' Only the latest row of a group is checked for an end date before its begin
					' date, since UpdateEndDates overwrites the end dates of the earlier rows.
					If lPrevDate = Nothing AndAlso VAT.EffectiveEndDate <> Nothing AndAlso
									VAT.EffectiveBeginDate > VAT.EffectiveEndDate Then
						IsValid = False
						ValidationKey = $"Invalid Effective End Date {VAT.EffectiveEndDate.ToShortDateString}. It should not be less than Effective Begin Date {VAT.EffectiveBeginDate.ToShortDateString}."
						InvalidDateIssue.Assert(True, VAT, ValidationKey)
						Exit For
					ElseIf lPrevDate <> Nothing AndAlso VAT.EffectiveBeginDate >= lPrevDate Then
						IsValid = False
						ValidationKey = $"Invalid Effective Begin Date {VAT.EffectiveBeginDate.ToShortDateString}. It should be less than {lPrevDate.ToShortDateString}"
						InvalidDateIssue.Assert(True, VAT, ValidationKey)
						Exit For
					End If

					lPrevDate = VAT.EffectiveBeginDate
					lOrgId = VAT.OrganizationId
					lOrgUnitId = VAT.OrganizationUnitId
					lCountryCode = VAT.CountryCodeString
					lVATCategoryCode = VAT.VATCategoryCodeString
				Next
			End If
			Return IsValid
		End Function

		Private Sub UpdateEndDates()
			Dim lPrevDate As Date
			Dim VAT As IOrderVATTax

			If GetSortedData.Count > 0 Then
				Dim lOrgId As String = ""
				Dim lOrgUnitId As String = ""
				Dim lCountryCode As String = ""
				Dim lVATCategoryCode As String = ""

				For iCtr As Integer = GetSortedData.Count - 1 To 0 Step -1
					VAT = CType(GetSortedData.Item(iCtr), IOrderVATTax)

					If lOrgId = VAT.OrganizationId AndAlso
								lOrgUnitId = VAT.OrganizationUnitId AndAlso
								lCountryCode = VAT.CountryCodeString AndAlso
								lVATCategoryCode = VAT.VATCategoryCodeString Then
					Else
						lPrevDate = Nothing
					End If

					' For example, in a group beginning 1 Mar and 1 Jan, the 1 Mar row keeps its
					' end date, and the 1 Jan row ends on the last day of February.
					If lPrevDate <> Nothing Then
						VAT.EffectiveEndDate = lPrevDate.AddDays(-1)
					End If

					lPrevDate = VAT.EffectiveBeginDate
					lOrgId = VAT.OrganizationId
					lOrgUnitId = VAT.OrganizationUnitId
					lCountryCode = VAT.CountryCodeString
					lVATCategoryCode = VAT.VATCategoryCodeString
				Next
			End If
		End Sub
	End Class
End Namespace
