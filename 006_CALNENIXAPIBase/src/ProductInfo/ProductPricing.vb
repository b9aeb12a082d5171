' Adds business rules on top of the generated product pricing record: validation, field locking
' and write guards for price, date, rate and schedule fields. Property setters write the new value
' to the base class, then check it and write the old value back when a rule rejects it. Several
' rules ask the database how many ORDER_DETAIL rows match this pricing's product, rate code, rate
' structure, currency and begin date. Other rules ask the containing IProductPricingList for a
' default currency or begin date. Which fields are required or read-only is worked out again in
' BuildRow, in OnFillComplete and after schedule, rate code or percent-method changes, all from
' the rate code's short pay code and the product's subsystem.
Imports System.Collections.Specialized
Imports CALNENIX.Common
Imports CALNENIX.API.Generated
Imports CALNENIX.Enumerations.ProductInfo.ProductInfoEnumerations
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.SqlObjects
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.Enumerations

Namespace ProductInfo
	<Serializable()>
	Public Class ProductPricing
		Inherits Generated.ProductInfo.ProductPricing
#Region "Private Variables"
		''' <summary>
		''' Cache for the parameterless GetOrdersCountForPrice: the count is queried once while
		''' _ordersFetched is False and reused after that. IsOrderExistsForPrice clears the flag so
		''' each of its checks queries again.
		''' </summary>
		Private _ordersFetched As Boolean
		Private _ordersCount As Integer

#End Region

#Region " Constructors "

		''' <summary>
		''' Constructor used during deserialization
		''' </summary>
		''' <param name="info"></param>
		''' <param name="context"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Constructor used to instantiate a disconnected object
		''' </summary>
		''' <remarks></remarks>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Constructor used to instantiate a disconnected object
		''' </summary>
		''' <remarks></remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection)
			MyBase.New(Container)
		End Sub

		''' <summary>
		''' Constructor used to instantiate a connected object.
		''' </summary>
		''' <param name="Container"></param>
		''' <param name="Row"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		''' <summary>
		''' Constructor used to create a disconnected object from the schema
		''' </summary>
		''' <param name="Schema"></param>
		''' <remarks></remarks>
		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

#End Region

#Region "Set Enable Disable Controls"
		''' <summary>
		''' With a schedule checked, the four price fields become optional and locked, and
		''' ScheduleId becomes editable and required. Without one, Price is editable, MinPrice and
		''' MaxPrice are required but locked, WriteoffTolerance is required and editable, and
		''' ScheduleId is locked and optional.
		''' </summary>
		Private Sub SetEnableDisableControls(ByVal IsScheduleChecked As Boolean)
			If IsScheduleChecked Then
				MyBase.Required("Price") = False
				MyBase.Required("MaxPrice") = False
				MyBase.Required("MinPrice") = False
				MyBase.Required("WriteoffTolerance") = False
				MyBase.ReadOnly("Price") = True
				MyBase.ReadOnly("MaxPrice") = True
				MyBase.ReadOnly("MinPrice") = True
				MyBase.ReadOnly("WriteoffTolerance") = True
				MyBase.ReadOnly("ScheduleId") = False
				MyBase.Required("ScheduleId") = True
			Else
				MyBase.ReadOnly("Price") = False
				MyBase.ReadOnly("MaxPrice") = True
				MyBase.ReadOnly("MinPrice") = True
				MyBase.ReadOnly("WriteoffTolerance") = False
				MyBase.Required("Price") = False
				MyBase.Required("MaxPrice") = True
				MyBase.Required("MinPrice") = True
				MyBase.Required("WriteoffTolerance") = True
				MyBase.Required("ScheduleId") = False
				MyBase.ReadOnly("ScheduleId") = True
			End If
		End Sub
#End Region

#Region "Begin Date Change Data Type"
		''' <summary>
		''' Each InvalidDateIssue.Assert raises its issue when the condition is True and clears it
		''' when False. So one call can both raise and clear. An end date before the begin date
		''' raises the range issue, and an empty begin date raises the required issue. The function
		''' always returns True; callers see problems only through ValidationIssues.
		''' </summary>
		Private Function ValidatePriceBeginDate() As Boolean
			Dim HasEndDate As Boolean = False
			If PriceEndDate <> Nothing AndAlso (PriceBeginDate > PriceEndDate) Then
				HasEndDate = True
			End If
			InvalidDateIssue.Assert(HasEndDate, Me, InvalidDateissueType.EndDateIsLessThenBeginDate)

			Dim isBeginDateEmpty As Boolean = False

			If PriceBeginDate = Nothing Then
				isBeginDateEmpty = True
			End If
			InvalidDateIssue.Assert(isBeginDateEmpty, Me, InvalidDateissueType.BeginDateIsRequired)
			Return True
		End Function
#End Region

#Region "Validate Changed Data"
		Private Sub ValidateIfOrderExists()
			If IsOrderExistsForPrice Then Return

		End Sub
		Private Sub ValidateBeginDate()
			If IsPriceBeginDateValid Then Return

		End Sub
#End Region

#Region "Count Orders For Pricing"
		''' <summary>
		''' Holds the last count of orders dated after the end date, with -1 meaning no count was
		''' obtained. A -1 is never greater than zero, so PriceEndDate treats it as "no orders".
		''' </summary>
		Private _OrdersAfterEndDate As Long = -1
		''' <summary>
		''' Counts ORDER_DETAIL rows that match this pricing's product, rate code, rate structure,
		''' currency and current begin date. When EndDate is set, the count is limited to ORDER_DATE
		''' values greater than PriceEndDate. Only Modified or Unchanged objects are queried.
		''' Created objects, and queries that fail or return no row, give -1.
		''' </summary>
		Private Function GetOrdersCountForPrice(EndDate As Date) As Integer

			_OrdersAfterEndDate = -1
			If Me.ObjectState = BusinessObjectState.Modified OrElse Me.ObjectState = BusinessObjectState.Unchanged Then
				If _OrdersAfterEndDate = -1 Then
					Dim req As New RowCountRequest("OrdersCount")
					req.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
					req.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", ProductId)
					req.QueryParameters.Add("ORDER_DETAIL", "RATE_CODE", "RATE_CODE", RateCodeString)
					req.QueryParameters.Add("ORDER_DETAIL", "RATE_STRUCTURE", "RATE_STRUCTURE", RateStructureString)
					req.QueryParameters.Add("ORDER_DETAIL", "CURRENCY_CODE", "CURRENCY_CODE", CurrencyCodeString)
					req.QueryParameters.Add("ORDER_DETAIL", "PRICE_BEGIN_DATE", "PRICE_BEGIN_DATE", PriceBeginDate)
					If EndDate <> Nothing Then
						' PriceEndDate is read here instead of the parameter. The only caller, the
						' PriceEndDate setter, has already stored the new value in the base, so
						' the two are the same at that point.
						req.QueryParameters.Add("ORDER_DETAIL", "ORDER_DATE", "ORDER_DATE", PriceEndDate, ParameterDirection.Input, QueryOperatorType.GreaterThan)
					End If
					Dim result As IQueryResult = Global.App.Execute(req)
					If result.Success AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then
						_OrdersAfterEndDate = CType(result.DataSet.Tables(0).Rows(0)(0), Long)
					End If
				End If
			End If
			Return CInt(_OrdersAfterEndDate)
		End Function

		''' <summary>
		''' Matches orders on the begin date as first loaded, not the edited one. Orders recorded
		''' under the stored date are still found while the begin date is being changed.
		''' </summary>
		Private Function GetOrdersCountForPrice() As Integer

			If Me.ObjectState = BusinessObjectState.Modified OrElse Me.ObjectState = BusinessObjectState.Unchanged Then
				If Not _ordersFetched Then
					Dim req As New RowCountRequest("OrdersCount")
					req.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
					req.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", ProductId)
					req.QueryParameters.Add("ORDER_DETAIL", "RATE_CODE", "RATE_CODE", RateCodeString)
					req.QueryParameters.Add("ORDER_DETAIL", "RATE_STRUCTURE", "RATE_STRUCTURE", RateStructureString)
					req.QueryParameters.Add("ORDER_DETAIL", "CURRENCY_CODE", "CURRENCY_CODE", CurrencyCodeString)
					req.QueryParameters.Add("ORDER_DETAIL", "PRICE_BEGIN_DATE", "PRICE_BEGIN_DATE", GetOriginalPropertyValue("PriceBeginDate"))
					Dim result As IQueryResult = Global.App.Execute(req)
					' If the query fails, _ordersCount keeps whatever value it had before, yet
					' _ordersFetched is still set below.
					If result.Success AndAlso result.DataSet.Tables(0).Rows.Count > 0 Then
						_ordersCount = CType(result.DataSet.Tables(0).Rows(0)(0), Integer)
					End If
					_ordersFetched = True
				End If
			End If
			Return _ordersCount
		End Function
#End Region

#Region "Pricing Controls ReadOnly Based on Ratecode"
		''' <summary>
		''' Copies Price into MaxPrice, and into MinPrice for REJECT rate codes, unlocking each
		''' field before the write. The final lock and required state then comes from the short pay
		''' code. ADJUST leaves MaxPrice editable and both limits required, and locks
		''' WriteoffTolerance. REJECT locks MinPrice. Any other code locks MaxPrice. Example: Price
		''' 25 with REJECT sets MaxPrice and MinPrice to 25, then locks both.
		''' </summary>
		Private Sub SetReadonlyBasedOnRatecode()
			If ProductRateCode IsNot Nothing Then
				Me.ReadOnly("MaxPrice") = False
				MaxPrice = MyBase.Price
				If Utilities.StringsEqual(ProductRateCode.ShortPayProcCodeString, "REJECT") Then
					Me.ReadOnly("MinPrice") = False
					MinPrice = MyBase.Price
				End If
				Me.Required("MinPrice") = Utilities.StringsEqual(ProductRateCode.ShortPayProcCodeString, "ADJUST")
				Me.Required("MaxPrice") = Utilities.StringsEqual(ProductRateCode.ShortPayProcCodeString, "ADJUST")
				Me.ReadOnly("MinPrice") = Utilities.StringsEqual(ProductRateCode.ShortPayProcCodeString, "REJECT")
				Me.ReadOnly("MaxPrice") = Not Utilities.StringsEqual(ProductRateCode.ShortPayProcCodeString, "ADJUST")
				Me.ReadOnly("WriteoffTolerance") = Utilities.StringsEqual(ProductRateCode.ShortPayProcCodeString, "ADJUST")
			End If

		End Sub
#End Region

#Region " Properties "
		''' <summary>
		''' Removes any earlier currency issue first, so each read reports only the current state. A
		''' currency is accepted when it equals the container's default currency, or when the cached
		''' exchange rates from the default to it are not empty. Requires Container to be an
		''' IProductPricingList.
		''' </summary>
		Public Overrides ReadOnly Property IsCurrencyValid As Boolean
			Get
				Dim defaultCurrency As String = CType(Container, IProductPricingList).DefaultCurrency

				Dim IssueKey As String = InvalidCurrencyCode.GetKey(Me)
				If ValidationIssues.Contains(IssueKey) Then
					ValidationIssues.Remove(IssueKey)
				End If

				If Utilities.StringsEqual(CurrencyCodeString, defaultCurrency) Then Return True

				If CType(CachedApplicationData.ApplicationDataCache.ExchangeRates(defaultCurrency, CurrencyCodeString), IBusinessObjectCollection).Count > 0 Then
					Return True
				End If

				ValidationIssues.Add(New InvalidCurrencyCode(Me, CurrencyCodeString))
				Return False
			End Get
		End Property

		''' <summary>
		''' Runs three groups of checks and always returns True; failures surface as issues. First,
		''' a missing rate code raises a dependency issue. Second, the end/required date checks run.
		''' Third, a begin date before the product's available date raises its issue. Only when the
		''' begin date is on or after the available date is the overlap scan below done.
		''' </summary>
		Public Overrides ReadOnly Property IsPriceBeginDateValid() As Boolean
			Get

				If ProductRateCode Is Nothing Then
					ValidationIssues.Add(New DependencyIssue("Product Rate Code", "Pricing", Me))
				Else
					Dim IssueKey As String = DependencyIssue.GetKey(Me)
					If ValidationIssues.Contains(IssueKey) Then
						ValidationIssues.Remove(IssueKey)
					End If
				End If

				ValidatePriceBeginDate()

				'PD-12225 Make validation issue for pricing begin date should be on or after the product available date.
				InvalidDateIssue.Assert(PriceBeginDate < Product.AvailableDate, Me, InvalidDateissueType.BeginDateIsLessThenAvailableDate)
				If PriceBeginDate >= Product.AvailableDate Then

					If Not ProductRateCode Is Nothing Then
						' Scans the rate code's other pricing rows that share this row's rate
						' structure, rate code and currency. An overlap means the other row starts
						' earlier, has an end date, and that end date falls after this row's begin
						' date.
						For Each p As IProductPricing In ProductRateCode.PricingList
							If Not Utilities.StringsEqual(p.UniqueKey, Me.UniqueKey) Then
								If Utilities.StringsEqual(p.RateStructureString, RateStructureString) AndAlso _
									Utilities.StringsEqual(p.RateCodeString, RateCodeString) AndAlso _
									Utilities.StringsEqual(p.CurrencyCodeString, CurrencyCodeString) Then
									Dim flagValidateDates As Boolean = False
									If p.PriceBeginDate < PriceBeginDate AndAlso p.PriceEndDate <> Nothing AndAlso PriceBeginDate < p.PriceEndDate Then
										flagValidateDates = True
									Else

										flagValidateDates = False
									End If

									InvalidDateIssue.Assert(flagValidateDates, Me, InvalidDateissueType.DateRangeCannotOverlap)
									' The first overlap found stays raised; later rows would clear it.
									If flagValidateDates Then Exit For

								End If
							End If
						Next
					End If
				End If

				Return True
			End Get
		End Property

		''' <summary>
		''' Valid exactly when a product rate code resolves for the current rate structure and rate
		''' code.
		''' </summary>
		Public Overrides ReadOnly Property IsRateStructureValid As Boolean
			Get
				Return IIf(ProductRateCode IsNot Nothing, True, False)
			End Get
		End Property
		''' <summary>
		''' Allow if Subsystem is MBR AND UseScheduleFlag is true AND at least one Membership schedule defined
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property IsScheduleIdValid As Boolean
			Get
				' The IIf yields a boxed Boolean; the AndAlso chain converts it back implicitly.
				Return Utilities.StringsEqual(SubSystem, "MBR") AndAlso UseScheduleFlag AndAlso (IIf(CType(Schedules, IBusinessObjectCollection).Count > 0, True, False))
			End Get
		End Property

		''' <summary>
		''' Same test as IsRateStructureValid: the pair is valid once ProductRateCode resolves.
		''' </summary>
		Public Overrides ReadOnly Property IsRateCodeValid As Boolean
			Get
				Return IIf(ProductRateCode IsNot Nothing, True, False)
			End Get
		End Property

		''' <summary>
		''' Check if Advertising Schedule ID is valid
		''' </summary>
		''' <value></value>
		''' <returns></returns>
		''' <remarks></remarks>
		Public Overrides ReadOnly Property IsAdvScheduleIdValid As Boolean
			Get
				' The schedule is valid only if the AdvertisingScheduleInfo collection holds an
				' active entry for the product's organization and organization unit. A missing
				' collection or no such entry gives False.
				Dim advScheduleIdFound As Boolean
				Dim keys As New ListDictionary()
				keys.Add("OrganizationID", Product.OrganizationId)
				keys.Add("OrganizationUnitID", Product.OrganizationUnitId)
				keys.Add("ActiveFlag", True)

				If AdvertisingScheduleInfo IsNot Nothing _
					AndAlso CType(AdvertisingScheduleInfo, IBusinessObjectCollection).FindObject(keys) IsNot Nothing Then
					advScheduleIdFound = True
				End If

				Return advScheduleIdFound

			End Get
		End Property

		''' <summary>
		''' Forces a fresh query by clearing the cache flag. When orders exist, an OrderExistsIssue
		''' is added. That issue is then removed if no orders exist, or if it has already been
		''' answered, so an answered issue does not block again.
		''' </summary>
		Public Overrides ReadOnly Property IsOrderExistsForPrice As Boolean
			Get
				_ordersFetched = False
				Dim orderExists As Boolean
				If GetOrdersCountForPrice() > 0 Then
					'raise issue
					ValidationIssues.Add(New OrderExistsIssue(Me, "Pricing"))
					orderExists = True
				End If
				Dim IssueKey As String = OrderExistsIssue.GetKey(Me)
				If ValidationIssues.Contains(IssueKey) Then
					If Not orderExists OrElse ValidationIssues(IssueKey).Responded Then
						ValidationIssues.Remove(IssueKey)
					End If
				End If
				Return orderExists
			End Get
		End Property

		''' <summary>NOTE: If SubSystem is MBR, since we are allowing attribute to be changed, we cannot validate as Required the field until the SubSystem is actually MBR </summary>
		Public Overrides Sub Validate()
			' ScheduleId is made optional before the base validation runs, so an MBR row without
			' schedules is not failed for an empty ScheduleId.
			If Utilities.StringsEqual(SubSystem, "MBR") AndAlso UseScheduleFlag = False Then
				Me.Required("ScheduleId") = False
			End If
			MyBase.Validate()

			OrderInfo.AmountCannotBeZeroOrNegativeIssue.Assert(If(DisplaySalePriceFlag AndAlso (ComparisonPrice <= Price),
											True, False),
											Me, String.Format("In order to display the sale price, strikethrough amount shall be greater than actual price. Please provide a valid strikethrough amount for rate structure {0} and rate code {1}.", RateStructureString, RateCodeString))

			WriteoffAmountIncorrectIssue.Assert((WriteoffTolerance > Price), Me)
			FairMarketValueIncorrectIssue.Assert((FairMarketValue > Price), Me)
			MinPriceIssue.Assert((MinPrice > MaxPrice), Me)
		End Sub

		''' <summary>
		''' A new rate code is taken only when it is non-empty and a rate structure is already set.
		''' </summary>
		Public Overrides Property RateCode As ICode
			Get
				Return MyBase.RateCode
			End Get
			Set(ByVal value As ICode)
				Dim oldCode As String = MyBase.RateCodeString
				If value.Code.Length > 0 AndAlso RateStructureString.Length > 0 Then
					' Marks the ProductRateCode child as unfilled before the new code is stored.
					' The validity check that follows then reads the rate code matching the new
					' pair, not the old one.
					ResetIsFilledForChildObject("ProductRateCode")
					MyBase.RateCode = value
					' The old code is restored when the new pair has no product rate code or
					' orders already use this pricing. An empty previous code becomes a blank Code
					' object.
					If Not IsRateCodeValid OrElse IsOrderExistsForPrice Then
						If String.IsNullOrEmpty(oldCode) Then
							MyBase.RateCode = New CALNENIX.API.Core.Code
						Else
							MyBase.RateCode = (MyBase.RateCode.List(oldCode)).ToCodeObject
						End If
					End If
					If Me.Product IsNot Nothing Then
						' The container recomputes the begin date for the new
						' structure/code/currency, given the product's available date and this
						' row's Guid.
						PriceBeginDate = CType(Container, IProductPricingList).GetBeginDate(RateStructureString, RateCodeString, CurrencyCodeString, Product.AvailableDate, Me.Guid)
					End If

				End If
			End Set
		End Property

		Public Overrides Property RateStructure As ICode
			Get
				Return MyBase.RateStructure
			End Get
			Set(ByVal value As ICode)
				' Same restore-and-recompute flow as RateCode. Here, though, the new structure is
				' applied even when it is empty.
				Dim oldStructure As String = MyBase.RateStructureString
				ResetIsFilledForChildObject("ProductRateCode")
				MyBase.RateStructure = value
				If Not IsRateStructureValid OrElse IsOrderExistsForPrice Then
					If String.IsNullOrEmpty(oldStructure) Then
						MyBase.RateStructure = New CALNENIX.API.Core.Code
					Else
						MyBase.RateStructure = MyBase.RateStructure.List(oldStructure).ToCodeObject
					End If
				End If
				If Me.Product IsNot Nothing Then
					PriceBeginDate = CType(Container, IProductPricingList).GetBeginDate(RateStructureString, RateCodeString, CurrencyCodeString, Product.AvailableDate, Me.Guid)
				End If
			End Set
		End Property

		Public Overrides Property CurrencyCode As ICode
			Get
				Return MyBase.CurrencyCode
			End Get
			Set(ByVal value As ICode)
				MyBase.CurrencyCode = value
				' Reading IsCurrencyValid adds or clears the currency issue; the new currency is
				' kept either way.
				Dim currencyValid As Boolean = IsCurrencyValid
				If Me.Product IsNot Nothing Then
					PriceBeginDate = CType(Container, IProductPricingList).GetBeginDate(RateStructureString, RateCodeString, CurrencyCodeString, Product.AvailableDate, Me.Guid)
				End If
			End Set
		End Property

		Public Overrides Property PriceBeginDate As Date
			Get
				Return MyBase.PriceBeginDate
			End Get
			Set(ByVal value As Date)
				' Ignored when the value is unchanged, is the default date, or when rate code,
				' rate structure or currency is still empty. This prevents a begin date without a
				' complete key.
				If value <> MyBase.PriceBeginDate AndAlso value > Nothing AndAlso Not String.IsNullOrEmpty(RateCodeString) AndAlso Not String.IsNullOrEmpty(RateStructureString) AndAlso Not String.IsNullOrEmpty(CurrencyCodeString) Then
					Dim oldBeginDate As Date = MyBase.PriceBeginDate
					MyBase.PriceBeginDate = value
					' The order check matches the original stored begin date. So a row that
					' already has orders cannot have its begin date moved, and the old value is
					' written back.
					If IsOrderExistsForPrice Then
						MyBase.PriceBeginDate = oldBeginDate
					Else
						' For ADV products, the container's rate card year codes are refreshed to
						' follow the new begin date.
						If Product IsNot Nothing AndAlso Utilities.StringsEqual(Product.SubsystemString.ToLower, "adv") Then
							If Container IsNot Nothing AndAlso TypeOf (Container) Is IProductPricingList Then
								CType(Container, IProductPricingList).SetRateCardYearCodes()
							End If
						End If

					End If
				End If
			End Set
		End Property
		Public Overrides Property PriceEndDate As Date
			Get
				Return MyBase.PriceEndDate
			End Get
			Set(ByVal value As Date)
				Dim oldEndDate As Date = MyBase.PriceEndDate
				MyBase.PriceEndDate = value
				' Only Modified objects are checked. A new end date is rejected, and the old one
				' restored with an issue, when orders exist dated after it. Otherwise the issue is
				' cleared. Setting an empty end date is never checked.
				If MyBase.PriceEndDate <> Nothing AndAlso ObjectState = BusinessObjectState.Modified Then
					If GetOrdersCountForPrice(MyBase.PriceEndDate) > 0 Then
						PricingEnddateIssue.Assert(True, Me)
						MyBase.PriceEndDate = oldEndDate
					Else
						PricingEnddateIssue.Assert(False, Me)
					End If
				End If
			End Set
		End Property

		Public Overrides Property UseScheduleFlag As Boolean
			Get
				Return CBool(Getter("UseScheduleFlag"))
			End Get
			Set(ByVal value As Boolean)
				' The flag can change only for MBR products whose product type code is I. For any
				' other product the issue is raised and the flag is forced to False.
				Dim oldUseScheduleFlagValue As Boolean = MyBase.UseScheduleFlag
				Dim useScheduleChangeSupported As Boolean = (Product IsNot Nothing AndAlso Utilities.StringsEqual(Product.SubsystemString, "MBR") AndAlso Utilities.StringsEqual(Product.ProductTypeCodeString, "I"))
				UseScheduleFlagIssue.Assert(Not useScheduleChangeSupported, Me)
				If useScheduleChangeSupported Then
					MyBase.UseScheduleFlag = value
					' Price is reset to zero on every accepted change. Turning the flag off after
					' it was on also clears ScheduleId, and the field states are then recomputed
					' for the new flag.
					Price = Decimal.Zero
					'scheduleId handling

					If Not value Then
						If oldUseScheduleFlagValue Then
							SetNull("ScheduleId")
						End If
					End If
					SetEnableDisableControls(value)
					Exit Property
				End If
				MyBase.UseScheduleFlag = False
			End Set
		End Property
		Public Overrides Property UseAdvertisingScheduleFlag As Boolean
			Get
				Return (MyBase.UseAdvertisingScheduleFlag)
			End Get
			Set(ByVal value As Boolean)

				Dim oldAdvScheduleFlagValue As Boolean = MyBase.UseAdvertisingScheduleFlag
				MyBase.UseAdvertisingScheduleFlag = value
				' Kept only for ADV rows whose rate code is resolved and has no percent fee. For
				' other subsystems, rows without a resolved rate code, or percent-fee rate codes,
				' the old flag is restored.
				If Utilities.StringsEqual(SubSystem.ToUpper(), "ADV") AndAlso ProductRateCode IsNot Nothing AndAlso ProductRateCode.PercentFeeFlag = False Then
					'scheduleId handling
					If Not MyBase.UseAdvertisingScheduleFlag Then
						If oldAdvScheduleFlagValue Then
							SetNull("AdvertisingScheduleId")
						End If
					End If
				Else
					MyBase.UseAdvertisingScheduleFlag = oldAdvScheduleFlagValue
				End If
				' Refreshes the AdvertisingScheduleId lock and required state for whatever flag
				' value ended up stored.
				SetReadOnlyFields()
			End Set
		End Property

		Public Overrides ReadOnly Property SubSystem As String
			Get
				' Returns an empty string when no product is loaded, so callers can compare
				' without a null check.
				If Me.Product IsNot Nothing Then Return Product.SubsystemString
				Return ""
			End Get
		End Property

		Public Overrides Property Price As Decimal
			Get
				Return (MyBase.Price)
			End Get
			Set(ByVal value As Decimal)
				Dim oldPrice As Decimal = MyBase.Price
				MyBase.Price = value
				' For ADV rows whose rate code has a percent fee and whose calculation method is
				' adv_pct, the new price is rejected. Otherwise the min/max fields follow the new
				' price through SetReadonlyBasedOnRatecode.
				If Utilities.StringsEqual(SubSystem.ToUpper(), "ADV") AndAlso ProductRateCode IsNot Nothing AndAlso ProductRateCode.PercentFeeFlag AndAlso PercentCalculationMethodCodeString.ToLower() = "adv_pct" Then
					MyBase.Price = oldPrice
				Else
					SetReadonlyBasedOnRatecode()
				End If
				' For non-donation products, or when no product is loaded, FairMarketValue mirrors
				' Price. It is unlocked just for the write, then locked again. Donation products
				' keep their own value.
				If Product Is Nothing OrElse Not Product.IsDonationFlag Then
					MyBase.ReadOnly("FairMarketValue") = False
					FairMarketValue = Price
					MyBase.ReadOnly("FairMarketValue") = True
				End If

			End Set
		End Property
		Public Overrides Property PercentFeeAmount As Decimal
			Get
				Return CDec(Getter("PercentFeeAmount"))
			End Get
			Set(ByVal value As Decimal)
				Dim oldPercentFeeAmount As Decimal = MyBase.PercentFeeAmount
				MyBase.PercentFeeAmount = value
				' Kept only when the calculation method is ADV_BASE_AND_PCT and the rate code has
				' a percent fee. ProductRateCode is dereferenced when the method matches, so it
				' must be set by then.
				If Not Utilities.StringsEqual(PercentCalculationMethodCodeString, "ADV_BASE_AND_PCT") OrElse ProductRateCode.PercentFeeFlag = False Then
					MyBase.PercentFeeAmount = oldPercentFeeAmount
				End If
			End Set
		End Property
		Public Overrides Property MinPrice As Decimal
			Get
				Return CDec(Getter("MinPrice"))
			End Get
			Set(ByVal value As Decimal)
				Dim oldMinprice As Decimal = MyBase.MinPrice
				MyBase.MinPrice = value
				' Same adv_pct guard as the Price setter: the old minimum is restored.
				If Utilities.StringsEqual(SubSystem.ToUpper(), "ADV") AndAlso ProductRateCode IsNot Nothing AndAlso ProductRateCode.PercentFeeFlag AndAlso PercentCalculationMethodCodeString.ToLower() = "adv_pct" Then
					MyBase.MinPrice = oldMinprice
				End If
			End Set
		End Property
		Public Overrides Property MaxPrice As Decimal
			Get
				Return (MyBase.MaxPrice)
			End Get
			Set(ByVal value As Decimal)
				Dim oldMaxPrice As Decimal = MyBase.MaxPrice
				MyBase.MaxPrice = value
				' Same adv_pct guard as the Price setter: the old maximum is restored.
				If Utilities.StringsEqual(SubSystem.ToUpper(), "ADV") AndAlso ProductRateCode IsNot Nothing AndAlso ProductRateCode.PercentFeeFlag AndAlso PercentCalculationMethodCodeString.ToLower() = "adv_pct" Then
					MyBase.MaxPrice = oldMaxPrice
				End If
			End Set
		End Property

		Public Overrides Property PercentCalculationMethodCode As ICode
			Get
				Return MyBase.PercentCalculationMethodCode
			End Get
			Set(ByVal value As ICode)
				' The method is stored only for rate codes with a percent fee. For adv_pct, Price
				' is unlocked and zeroed before the new method is stored. Once adv_pct is stored,
				' the Price setter would restore the old price instead.
				If ProductRateCode IsNot Nothing AndAlso ProductRateCode.PercentFeeFlag Then
					If value.Code.ToLower() = "adv_pct" Then
						Me.ReadOnly("Price") = False
						Price = Decimal.Zero
					End If

					MyBase.PercentCalculationMethodCode = value
				End If
				' Runs even when the method was not stored, so the price field locks always match
				' the stored method.
				MakePriceOnlyReadOnly(PercentCalculationMethodCodeString)
			End Set
		End Property

		Public Overrides Property PricePercent As Decimal
			Get
				Return (MyBase.PricePercent)
			End Get
			Set(ByVal value As Decimal)
				Dim oldPricePercent As Decimal = MyBase.PricePercent
				MyBase.PricePercent = value
				' Kept only for ADV rows whose rate code is resolved and has a percent fee; in
				' every other case the old percent is restored.
				If Not Utilities.StringsEqual(SubSystem, "ADV") OrElse ProductRateCode Is Nothing OrElse ProductRateCode.PercentFeeFlag = False Then
					MyBase.PricePercent = oldPricePercent
				End If
			End Set
		End Property

		Public Overrides Property AdvertisingScheduleId As String
			Get
				Return MyBase.AdvertisingScheduleId
			End Get
			Set(ByVal value As String)
				MyBase.AdvertisingScheduleId = value
				' The issue is raised only for a non-empty id that IsAdvScheduleIdValid rejects;
				' clearing the id clears the issue.
				ADVScheduleIDIssue.Assert(AdvertisingScheduleId.Length > 0 AndAlso Not IsAdvScheduleIdValid, Me)
			End Set
		End Property

		Public Overrides Property ProductId As Long
			Get
				Return CType(Getter("ProductId"), Long)
			End Get
			Set(ByVal value As Long)
				' The product can be set only while the object is Created; later writes are
				' silently ignored. The Product child is refetched, and an invalid-product issue
				' is raised when no product matches.
				If ObjectState = BusinessObjectState.Created Then
					Setter("ProductId", value)
					ResetIsFilledForChildObject("Product")
					InvalidProductIssue.Assert(Product Is Nothing, Me, CStr(ProductId))

				End If
			End Set
		End Property

		''' <summary>
		''' Judged against the server's current date, not the client clock.
		''' </summary>
		Public Overrides ReadOnly Property IsActive As Boolean
			Get
				Return IsPricingCurrent(Global.App.ServerDateTime.Date)
			End Get
		End Property

		''' <summary>
		''' Current means the reference date is on or after the begin date, and on or before the end
		''' date or with no end date. Example: a reference date equal to the begin date with an
		''' empty end date returns True.
		''' </summary>
		Private Function IsPricingCurrent(ByVal ReferenceDate As Date) As Boolean

			If ReferenceDate >= PriceBeginDate Then

				If ReferenceDate <= PriceEndDate OrElse Functions.IsNullDate(PriceEndDate) Then

					Return True

				End If

			End If

			Return False

		End Function

		Public Overrides Property ScheduleIdList As ICodeList
			Get
				' Each read refills MembershipDuesSchedules and builds a new code list mapping
				' ScheduleId to Description, so it reflects the stored schedules at that moment.
				' The setter only passes the value to the base.
				Dim scheduleIds As ICodeList = New CodeList()
				Dim scheduleSchemaObj As IMembershipDuesSchedule
				Dim scheduleList As IMembershipDuesSchedules = CType(GetCollection(CALNENIX.Enumerations.NamespaceEnum.MembershipInfo, "MembershipDuesSchedules"), IMembershipDuesSchedules)

				With CType(scheduleList, IBusinessObjectCollection)
					.FillMode = CollectionFillModeEnum.PopulateList
					.Fill(False, True, False)
				End With

				For Each scheduleSchemaObj In scheduleList
					scheduleIds.Add(scheduleSchemaObj.ScheduleId, scheduleSchemaObj.Description)
				Next
				Return scheduleIds
			End Get
			Set(ByVal value As ICodeList)
				MyBase.ScheduleIdList = value
			End Set
		End Property

#End Region
#Region "Build Row"
		''' <summary>
		''' Used during Create Mode
		''' </summary>
		''' <remarks></remarks>
		Protected Overrides Sub BuildRow()
			MyBase.BuildRow()
			' Notifications are suspended while defaults and field states are applied, so these
			' setup writes do not raise change events. They are resumed at the end.
			DisableNotifyPropertyChange = True

			FillEnableDisableControls(UseScheduleFlag)

			' A product with a currency lock forces that currency and locks the field. The code
			' reads Product here without a null check, so a product must be present when the row
			' is built.
			If Product.CurrencyLockCodeString.Length > 0 Then
				CurrencyCode.Code = Product.CurrencyLockCodeString
				Me.ReadOnly("CurrencyCode") = True
			End If
			SetReadOnlyFields()
			Me.Required("PercentCalculationMethodCode") = (Not ProductRateCode Is Nothing AndAlso ProductRateCode.PercentFeeFlag)
			Me.Required("PricePercent") = (Not ProductRateCode Is Nothing AndAlso ProductRateCode.PercentFeeFlag)
			SetReadOnlyFieldsForRateCardSchedule()
			' ADV rows take the rate-card pricing flag from the advertising product and stay
			' editable only when it is on. Other products get False and a locked field.
			If Not Product Is Nothing AndAlso Utilities.StringsEqual(Product.SubsystemString.ToLower(), "adv") Then
				UseAdvertisingRateCardPricingFlag = Product.AdvertisingProduct.UseAdvertisingRateCardPricingFlag
				Me.ReadOnly("UseAdvertisingRateCardPricingFlag") = Not Product.AdvertisingProduct.UseAdvertisingRateCardPricingFlag
			ElseIf Not Product Is Nothing Then
				UseAdvertisingRateCardPricingFlag = False
				Me.ReadOnly("UseAdvertisingRateCardPricingFlag") = True
			End If
			DisableNotifyPropertyChange = False
		End Sub

#End Region
#Region "Fill Enable Disable Controls"
		''' <summary>UI now asks for Minimum Fee, but this is only supported by certain short pay types</summary>
		''' <param name="IsScheduleChecked"></param>
		''' <remarks></remarks>
		Private Sub FillEnableDisableControls(ByVal IsScheduleChecked As Boolean)
			' When the parent is a product, the rate code is looked up in that product's RateCodes
			' by rate structure and code. Otherwise the ProductRateCode child is used. Without a
			' rate code nothing changes here, FairMarketValue lock state included.
			Dim ratecode As IProductRateCode
			Dim currentProduct As IProduct


			If ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is IProduct Then
				currentProduct = CType(ParentObject, IProduct)
				Dim keys As New ListDictionary
				keys.Add("RateStructure", RateStructureString)
				keys.Add("RateCode", RateCodeString)
				ratecode = CType(CType(currentProduct.RateCodes, IBusinessObjectCollection).FindObject(keys), IProductRateCode)
			Else
				currentProduct = Product
				ratecode = ProductRateCode
			End If
			If ratecode IsNot Nothing Then
				Dim shortPay As String = ratecode.ShortPayProcCodeString
				' AR and REJECT share one layout; REJECT additionally keeps MinPrice locked.
				' Without a schedule, AR leaves MinPrice editable and optional.
				If shortPay = "AR" OrElse shortPay = "REJECT" Then
					If IsScheduleChecked Then
						Me.Required("Price") = False
						Me.Required("MaxPrice") = False
						Me.Required("MinPrice") = False
						Me.Required("WriteoffTolerance") = False
						Me.ReadOnly("Price") = True
						Me.ReadOnly("MaxPrice") = True
						If ratecode.ShortPayProcCodeString = "REJECT" Then
							Me.ReadOnly("MinPrice") = True
						End If
						Me.ReadOnly("WriteoffTolerance") = True
						Me.ReadOnly("ScheduleId") = False
						Me.Required("ScheduleId") = True
					Else
						Me.ReadOnly("MinPrice") = False
						Me.ReadOnly("MaxPrice") = False
						Me.ReadOnly("WriteoffTolerance") = False
						Me.Required("MinPrice") = False
						Me.Required("MaxPrice") = False
						If ratecode.ShortPayProcCodeString = "REJECT" Then
							Me.ReadOnly("MinPrice") = True
						End If
						Me.ReadOnly("MaxPrice") = True
						Me.ReadOnly("WriteoffTolerance") = False
						Me.Required("ScheduleId") = False
						Me.ReadOnly("ScheduleId") = True
					End If
				ElseIf shortPay = "ADJUST" Then
					If IsScheduleChecked Then
						Me.Required("Price") = False
						Me.Required("MaxPrice") = False
						Me.Required("MinPrice") = False
						Me.Required("WriteoffTolerance") = False
						Me.ReadOnly("Price") = True
						Me.ReadOnly("MaxPrice") = True
						Me.ReadOnly("MinPrice") = True
						Me.ReadOnly("WriteoffTolerance") = True
						Me.ReadOnly("ScheduleId") = False
						Me.Required("ScheduleId") = True
					Else
						Me.ReadOnly("MinPrice") = False
						Me.ReadOnly("MaxPrice") = False
						Me.ReadOnly("WriteoffTolerance") = False
						Me.ReadOnly("MinPrice") = False
						Me.ReadOnly("MaxPrice") = False
						Me.Required("MinPrice") = True
						Me.Required("MaxPrice") = True
						Me.ReadOnly("WriteoffTolerance") = True
						Me.Required("ScheduleId") = False
						Me.ReadOnly("ScheduleId") = True
					End If
				End If
				' FairMarketValue is editable only for donation products.
				MyBase.ReadOnly("FairMarketValue") = Not (Not currentProduct Is Nothing AndAlso currentProduct.IsDonationFlag)
			End If

		End Sub
#End Region
#Region "Remove Validation Issue AND FLAG RESETING of Working Objects"
		''' <summary>
		''' Marks the named child as unfilled and has its parent generate a new key, so the next
		''' access reloads it for the current key values. Unknown child names are ignored.
		''' </summary>
		Private Sub ResetIsFilledForChildObject(ByVal ChildObjectName As String)
			If Children(ChildObjectName) IsNot Nothing Then
				Children(ChildObjectName).IsFilled = False
				Children(ChildObjectName).ParentObject.NewKey(False)
			End If
		End Sub
#End Region
		''' <summary>
		''' Reapplies the field rules after a load, because loaded values bypass the setters that
		''' normally keep them in step.
		''' </summary>
		Public Overrides Sub OnFillComplete()
			MyBase.OnFillComplete()
			FillEnableDisableControls(UseScheduleFlag)
			SetReadOnlyFields()
			SetReadOnlyFieldsForRateCardSchedule()
			MyBase.Required("ComparisonPrice") = DisplaySalePriceFlag
		End Sub

#Region "ReadOnly Fields"

		''' <summary>
		''' Dereferences Product, so it needs a loaded product. The advertising schedule id is
		''' editable and required exactly when its flag is on.
		''' </summary>
		Private Sub SetReadOnlyFields()
			Me.ReadOnly("CurrencyCode") = (Product.CurrencyLockCodeString.Length > 0)
			Me.ReadOnly("AdvertisingScheduleId") = Not UseAdvertisingScheduleFlag
			Me.Required("AdvertisingScheduleId") = UseAdvertisingScheduleFlag

		End Sub

		''' <summary>
		''' The rate-card flag is locked by default and unlocked only for ADV products whose
		''' advertising product allows rate-card pricing. For ADV products the year codes are always
		''' locked, and the percent fields are required when the rate code has a percent fee.
		''' </summary>
		Private Sub SetReadOnlyFieldsForRateCardSchedule()
			Me.ReadOnly("UseAdvertisingRateCardPricingFlag") = True
			If Not Product Is Nothing AndAlso Utilities.StringsEqual(Product.SubsystemString.ToLower(), "adv") Then
				Me.ReadOnly("UseAdvertisingRateCardPricingFlag") = Not Product.AdvertisingProduct.UseAdvertisingRateCardPricingFlag
				Me.ReadOnly("AdvertisingRateCardBeginYearCode") = True
				Me.ReadOnly("AdvertisingRateCardEndYearCode") = True
				'PD-11259 : If PercentFee flag is Y then Required() of price percent and PercentCalculationMethodCode requires to be true
				Me.Required("PercentCalculationMethodCode") = (Not ProductRateCode Is Nothing AndAlso ProductRateCode.PercentFeeFlag)
				Me.Required("PricePercent") = (Not ProductRateCode Is Nothing AndAlso ProductRateCode.PercentFeeFlag)

			End If
		End Sub
#End Region
		''' <summary>
		''' adv_pct locks all four price fields. Any other method unlocks Price and reapplies the
		''' no-schedule layout from the rate code's short pay code.
		''' </summary>
		Private Sub MakePriceOnlyReadOnly(ByVal Value As String)
			If Value.ToLower() = "adv_pct" Then

				Me.ReadOnly("Price") = True
				Me.ReadOnly("MaxPrice") = True
				Me.ReadOnly("MinPrice") = True
				Me.ReadOnly("WriteoffTolerance") = True
			Else
				Me.ReadOnly("Price") = False
				FillEnableDisableControls(False)
			End If
		End Sub
		Public Overrides ReadOnly Property CanDelete As Boolean
			Get
				' An ADV pricing with an end date cannot be deleted; the issue is raised and False
				' returned. Any other pricing can be deleted, and the issue is cleared.
				Dim IsPriceExpired As Boolean = Utilities.StringsEqual(Product.SubsystemString, "ADV") AndAlso PriceEndDate <> Nothing
				ADVProductPricingDeleteIssue.Assert(IsPriceExpired, Me)
				Return Not IsPriceExpired
			End Get
		End Property

		Public Overrides Property DisplaySalePriceFlag As Boolean
			Get
				Return MyBase.DisplaySalePriceFlag
			End Get
			Set(value As Boolean)
				' ComparisonPrice is required exactly while a sale price is displayed.
				MyBase.DisplaySalePriceFlag = value
				MyBase.Required("ComparisonPrice") = value
			End Set

		End Property

		Public Overrides Property DisplayEndDateFlag As Boolean
			Get
				Return MyBase.DisplayEndDateFlag
			End Get
			Set(value As Boolean)
				MyBase.DisplayEndDateFlag = value
				If value Then
					' FindAll runs after the base value is stored, so this row is counted too.
					' More than one row means another sale price already exists, and the issue is
					' raised as a question.
					Dim productSalePrice As IBusinessObject() = CType(Product.PricingList, IBusinessObjectCollection).FindAll("DisplayEndDateFlag", True)
					If (productSalePrice IsNot Nothing) AndAlso (productSalePrice.Length > 1) Then
						If Not ValidationIssues.Contains(AnotherSalePriceExistsIssue.GetKey(Me)) Then
							AnotherSalePriceExistsIssue.Assert(True, Me)
						End If
						Dim saleIssue As IIssue = ValidationIssues(AnotherSalePriceExistsIssue.GetKey(Me))
						If (saleIssue IsNot Nothing) AndAlso (saleIssue.Responded AndAlso saleIssue.Response.StandardResponseValue = StandardResponseEnum.Yes) Then
							' On a Yes answer, the issue is cleared and the flag is taken from the
							' first other row found, leaving this row's flag set.
							For index As Integer = 0 To productSalePrice.Length - 1
								If Not productSalePrice(index).Guid = Me.Guid Then
									AnotherSalePriceExistsIssue.Assert(False, Me)
									CType(productSalePrice(index), IProductPricing).DisplayEndDateFlag = False
									Exit Property
								End If
							Next
						End If
						' Without a Yes answer, this row gives up the flag and the change is
						' announced. An unanswered question stays open, so the flag can be set again
						' once it is answered; a No answer closes it.
						If (saleIssue IsNot Nothing) AndAlso saleIssue.Responded Then AnotherSalePriceExistsIssue.Assert(False, Me)
						MyBase.DisplayEndDateFlag = False
						NotifyPropertyChanged("DisplayEndDateFlag")
					End If
				End If
			End Set
		End Property
	End Class
End Namespace
