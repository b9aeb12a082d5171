' Holds the cancel fees of a product, rate code or pricing parent and keeps their date ranges
' consistent within each rate structure, rate code and currency key. The two shorter
' CreateNewCancelFee overloads take that key from the parent and feed the full overload, which
' adds and fills the fee. Validate runs ValidateDates before the base validation. ValidateDates
' groups fees by the distinct keys from GetKeyList, sorts the collection newest begin date first,
' and passes each matching fee to IsDateValid. IsDateValid compares the fee with the next older
' one, may close an open end date, and raises or clears date issues.
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations.ProductInfo
Imports CALNENIX.Enumerations.PS
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated.PersonaSecurityInfo
Imports CALNENIX.Common

Namespace ProductInfo
	''' <summary>
	''' iProductCancelFees
	''' </summary>
	<Serializable()> _
	Public Class ProductCancelFees
		Inherits CALNENIX.API.Generated.ProductInfo.ProductCancelFees


#Region "Constructors"
		''' <summary>
		''' Serialization Constructor
		''' </summary>
		''' <param name="info">Serialization Info</param>
		''' <param name="context">Streaming Context</param>
		''' <remarks></remarks>
		Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Create (New...)
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Find -- All
		''' </summary>
		''' <param name="OrgId">Org ID</param>
		''' <param name="OrgUnitId">Org Unit ID</param>
		''' <remarks></remarks>
		Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		''' <summary>
		''' Used for creating new rate structures.
		''' </summary>
		''' <param name="Name"></param>
		''' <param name="ParentObject"></param>
		''' <remarks></remarks>
        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
            ' Runs only for this Name/ParentObject constructor, so the RateCode lookup is filtered
            ' by the parent's subsystem before any fee is added.
            Me.SetSubSystemForRateCode()

        End Sub

#End Region

#Region "Schema..."
#End Region

#Region "Methods..."

		''' <summary>
		''' Returns Nothing when the parent is not an IProductPricing. Otherwise rate structure,
		''' rate code and currency all come from the pricing parent.
		''' </summary>
		Public Overrides Function CreateNewCancelFee(BeginDate As Date, CancelFee As Decimal, Optional IsFeePercentage As Boolean = False) As API.ProductInfo.IProductCancelFee
			If Not TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProductPricing Then Return Nothing
			Dim oProductPricing As CALNENIX.API.ProductInfo.IProductPricing = DirectCast(Me.ParentObject, API.ProductInfo.IProductPricing)

			Return Me.CreateNewCancelFee(oProductPricing.RateStructureString, oProductPricing.RateCodeString, oProductPricing.CurrencyCodeString, BeginDate, CancelFee, IsFeePercentage)
		End Function

        ''' <summary>
        ''' Returns Nothing unless the parent is an IProductRateCode. The caller supplies only the
        ''' currency; rate structure and rate code come from the parent.
        ''' </summary>
        Public Overrides Function CreateNewCancelFee(CurrencyCode As String, BeginDate As Date, CancelFee As Decimal, _
                                                     Optional IsFeePercentage As Boolean = False) As API.ProductInfo.IProductCancelFee
            If Not TypeOf Me.ParentObject Is CALNENIX.API.ProductInfo.IProductRateCode Then Return Nothing

            Dim oProductRateCode As CALNENIX.API.ProductInfo.IProductRateCode = DirectCast(Me.ParentObject, API.ProductInfo.IProductRateCode)
            Return Me.CreateNewCancelFee(oProductRateCode.RateStructureString, oProductRateCode.RateCodeString, CurrencyCode, BeginDate, CancelFee, IsFeePercentage)
        End Function
        
        ''' <summary>
        ''' The other overloads end here. AddNew puts the fee into this collection before any field
        ''' is set.
        ''' </summary>
        Public Overrides Function CreateNewCancelFee(RateStructure As String, RateCode As String, CurrencyCode As String, BeginDate As Date, _
                                                    CancelFee As Decimal, Optional IsPercentageFee As Boolean = False) As API.ProductInfo.IProductCancelFee
            Dim oProductCancelFee As API.ProductInfo.IProductCancelFee = Me.AddNew()

			With oProductCancelFee
				.RateStructure = RateStructure
				.RateCode.Code = RateCode
				' The currency is resolved through the property's own code list from the code
				' string, rather than being assigned as a raw string.
				.CurrencyCode = .CurrencyCode.List(CurrencyCode).ToCodeObject
				.EffectiveBeginDate = BeginDate
				' Only one of CancelPct or CancelAmount is set, depending on the flag; the other
				' keeps whatever AddNew gave it.
				If IsPercentageFee = True Then
					.CancelPct = CancelFee
				Else
					.CancelAmount = CancelFee
				End If
			End With


			Return oProductCancelFee

		End Function

		''' <summary>
		''' Date checks run first, so end dates IsDateValid fills in are already set when the base
		''' validation runs.
		''' </summary>
		Protected Overrides Function Validate() As Boolean

			Me.ValidateDates()

			Return MyBase.Validate()
		End Function

		Protected Overrides Sub RemoveItem(Index As Integer)
			Dim oProductCancelFee As CALNENIX.API.ProductInfo.IProductCancelFee = Me(Index)

			'only remove the cancel fee if it can be deleted.
			If oProductCancelFee.CanDelete Then
				' A fee whose CanDelete is false is silently left in the collection and no error
				' is raised.
				MyBase.RemoveItem(Index)
			End If
		End Sub

#End Region

#Region "Private Methods..."

		''' <summary>
		''' These checks are separate Ifs, so a parent matching more than one interface gets the
		''' value from the last one that matches.
		''' </summary>
		Private Sub SetSubSystemForRateCode()
			If TypeOf Me.ParentObject Is API.ProductInfo.IProductRateCode Then
				DirectCast(Me.Schema("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = DirectCast(Me.ParentObject, API.ProductInfo.IProductRateCode).Subsystem
			End If
			If TypeOf Me.ParentObject Is API.ProductInfo.IProduct Then
				DirectCast(Me.Schema("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = DirectCast(Me.ParentObject, API.ProductInfo.IProduct).SubsystemString
			End If
			If TypeOf Me.ParentObject Is API.ProductInfo.IProductPricing Then
				DirectCast(Me.Schema("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = DirectCast(Me.ParentObject, API.ProductInfo.IProductPricing).SubSystem
			End If
		End Sub

		''' <summary>
		'''  Email 901100:Error when adding future dated cancel fee
		''' Validate the Cancel Fees business rules:
		'''           * Valid begin and end dates; end date cannot be before begin date
		'''           * End date is not applicable to the most current cancel fee
		''' </summary>
		''' <remarks></remarks>
        Private Sub ValidateDates()
            Dim index As Integer
            Dim index2 As Integer
            Dim al As New ArrayList
			' GetKeyList returns each distinct ProductId,RateStructure,RateCode,Currency string
			' once, in collection order.
			al = Me.GetKeyList

			'sort by begin date desc so that the last cancel fee comes first.
			Me.Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Descending)

            ' The sort above puts each key's fees newest first, so Me(index2 + 1) is the next
            ' older fee that IsDateValid compares with.
            For index = 0 To al.Count - 1
                ' Index 0 is the ProductId and is not compared. Matching uses only rate structure,
                ' rate code and currency.
                Dim sKey As String() = Split(CStr(al(index)), ",")

                For index2 = 0 To Me.Count - 1	'For each cancel fee...
                    Dim oProductCancelFee As API.ProductInfo.IProductCancelFee = Me(index2)
                    If Common.Utilities.StringsEqual(oProductCancelFee.RateStructure, sKey(1)) Then
                        If Common.Utilities.StringsEqual(oProductCancelFee.RateCodeString, sKey(2)) Then
                            If Common.Utilities.StringsEqual(oProductCancelFee.CurrencyCodeString, sKey(3)) Then
                                ' A fee with no ProductRateCode gets a DependencyIssue. Exit For
                                ' then skips the remaining fees of this key, and the loop moves on
                                ' to the next key.
                                If (Me(index2).ProductRateCode Is Nothing) Then
                                    Me(index2).ValidationIssues.Add(New DependencyIssue("Product Rate Code", "Cancel Fee", Me(index2)))
                                    Exit For
                                Else
                                    ' This clears a DependencyIssue with this fee's key from the
                                    ' collection's own issue list, not from the fee's list.
                                    Dim cancelKey = DependencyIssue.GetKey(Me(index2))
                                    If Me.ValidationIssues.Contains(cancelKey) Then
                                        Me.ValidationIssues.Remove(cancelKey)
                                    End If
                                    ' The first fee that fails IsDateValid ends validation of
                                    ' every remaining key and fee.
                                    If Not IsDateValid(Me(index2), index2) Then
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End Sub

		''' <summary>
		''' Email 877969: Error when adding retroactive cancel fee
		''' To apply the validation rules stated below by Finance:
		''' Only one cancel fee date range can be defined for a specific account
		''' The latest cancel fee date range must be open (e.g., the end date is not required).
		''' </summary>
		''' <param name="productCancelFee">productCancelFee</param>
		''' <param name="currentIndex">currentIndex</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsDateValid(ByVal productCancelFee As API.ProductInfo.IProductCancelFee, ByVal currentIndex As Integer) As Boolean
			Dim isInvalidDateSetup As Boolean = False
			' icurrentCount is not assigned in this method, so it is 0 wherever it is read below.
			Dim icurrentCount As Integer

			' A fee may not start before the product's AvailableDate. This check returns early,
			' without touching the setup issue.
			If productCancelFee.EffectiveBeginDate < productCancelFee.Product.AvailableDate Then
				InvalidDateIssue.Assert(True, productCancelFee, CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.InvalidDate)
				Return False
			End If

			' For a Date, "= Nothing" means the default minimum date, which this code treats as an
			' open end date.
			If Not productCancelFee.EffectiveEndDate = Nothing AndAlso productCancelFee.EffectiveEndDate < productCancelFee.EffectiveBeginDate Then
				InvalidDateIssue.Assert(True, productCancelFee, CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.EndDateBeforeBeginDate)
				Return False
			Else
				InvalidDateIssue.Assert(False, productCancelFee, CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations.InvalidDateissueType.EndDateBeforeBeginDate)
			End If

			' Only a fee that has a next older fee in the sorted list is compared with a
			' neighbour. The last, oldest fee takes the Else branch.
			If Not currentIndex = Me.Count - 1 Then
				Dim CheckCancel As API.ProductInfo.IProductCancelFee = Me(currentIndex + 1)
				With CheckCancel
					If IsKeyMatch(productCancelFee, CheckCancel) Then

						' Valid when this fee begins after the older fee's closed end date.
						' Example: older runs day 1 to day 20 and this begins day 25, so the code
						' jumps to EndLoop with no issue.
						If productCancelFee.EffectiveBeginDate > .EffectiveBeginDate AndAlso (Not .EffectiveEndDate = Nothing) Then
							If (productCancelFee.EffectiveEndDate = Nothing OrElse (productCancelFee.EffectiveEndDate > .EffectiveBeginDate AndAlso productCancelFee.EffectiveEndDate > .EffectiveEndDate)) Then
								If productCancelFee.EffectiveBeginDate > .EffectiveEndDate Then
									isInvalidDateSetup = False
									GoTo EndLoop
								End If
							End If
						End If

						' If the older fee is open-ended and this one starts later, the older fee
						' is closed the day before. Example: older begins day 1 and is open, this
						' begins day 10, so older ends day 9.
						If productCancelFee.EffectiveBeginDate > .EffectiveBeginDate AndAlso (.EffectiveEndDate = Nothing) Then
							' Since icurrentCount is 0, this means the rate code holds more than
							' one cancel fee.
							If icurrentCount < productCancelFee.ProductRateCode.CancelFees.Count - 1 Then
								.EffectiveEndDate = productCancelFee.EffectiveBeginDate.AddDays(-1)
							End If
						Else
							' Reached when this fee begins on or before the older fee's begin
							' date, or overlaps its closed range. Example: older runs day 1 to day
							' 20 and this begins day 10.
							isInvalidDateSetup = True
						End If
					End If


EndLoop:
				End With
			Else
				' Applies to the oldest fee when it is open-ended and another fee in this
				' collection shares its key.
				If productCancelFee.EffectiveEndDate = nothing AndAlso (GetCountForKey(productCancelFee) > 1) Then 'taking first since the count will be 1 .. No need to add 1 
					If IsKeyMatch(productCancelFee, productCancelFee.ProductRateCode.CancelFees.Item(currentIndex)) Then
						' The end becomes one day before the begin date of the rate code's first
						' cancel fee, item 0 because icurrentCount is 0.
						productCancelFee.EffectiveEndDate = productCancelFee.ProductRateCode.CancelFees.Item(icurrentCount).EffectiveBeginDate.AddDays(-1)
					End If
				End If
			End If

			' Adds the setup issue when invalid and removes it otherwise, so a fee that was fixed
			' loses a stale issue.
			InvalidDateSetupIssue.Assert(isInvalidDateSetup, productCancelFee)

			Return Not isInvalidDateSetup
		End Function

		''' <summary>
		''' GetCountForKey
		''' </summary>
		''' <param name="oCancelFee"></param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function GetCountForKey(ByVal oCancelFee As API.ProductInfo.IProductCancelFee) As Integer
			Dim index As Integer
			Dim count As Integer

			' Counts every fee in this collection with the same three key fields, including the
			' fee itself, so a result above 1 means another fee shares the key.
			For index = 0 To Me.Count - 1
				If Common.Utilities.StringsEqual(oCancelFee.RateStructure, Me.Item(index).RateStructure) Then
					If Common.Utilities.StringsEqual(oCancelFee.RateCodeString, Me.Item(index).RateCodeString) Then
						If Common.Utilities.StringsEqual(oCancelFee.CurrencyCodeString, Me.Item(index).CurrencyCodeString) Then
							count += 1
						End If
					End If
				End If
			Next

			Return count
		End Function


		''' <summary>
		''' Determines if passed IProductCancelFee matches Key ( RateStructure, RateCode, Currency Code )
		''' </summary>
		''' <param name="oCancelFee">oCancelFee</param>
		''' <param name="oCancelFeeToCompare">oCancelFeeToCompare</param>
		''' <returns></returns>
		''' <remarks></remarks>
		Private Function IsKeyMatch(ByVal oCancelFee As API.ProductInfo.IProductCancelFee, ByVal oCancelFeeToCompare As API.ProductInfo.IProductCancelFee) As Boolean
			' Same three-field comparison as GetCountForKey; ProductId is ignored.
			If Common.Utilities.StringsEqual(oCancelFeeToCompare.RateStructure, oCancelFee.RateStructure) Then
				If Common.Utilities.StringsEqual(oCancelFeeToCompare.RateCodeString, oCancelFee.RateCodeString) Then
					If Common.Utilities.StringsEqual(oCancelFeeToCompare.CurrencyCodeString, oCancelFee.CurrencyCodeString) Then
						Return True
					End If
				End If
			End If

			Return False
		End Function

		''' <summary>
		''' Return Key for the Cancel Fee record for validation.  Added for Defect 877969.
		''' </summary>
		''' <returns>Array List</returns>
		''' <remarks></remarks>
		Private Function GetKeyList() As ArrayList
			Dim key As String
			Dim glist As New ArrayList

			For Each oProductCancelFee As API.ProductInfo.IProductCancelFee In Me
				key = oProductCancelFee.ProductId & "," & oProductCancelFee.RateStructure & "," & oProductCancelFee.RateCodeString & "," & oProductCancelFee.CurrencyCodeString

				' With an empty list Contains is already False, so both branches add the key the
				' same way.
				If glist.Count = 0 Then
					glist.Add(key)
				Else
					If Not glist.Contains(key) Then
						glist.Add(key)
					End If

				End If
			Next
			Return glist
		End Function
#End Region

	End Class 'ProductCancelFees

End Namespace
