' Extends the generated product rate-code business object with rules driven by the owning
' product's subsystem and product type codes. BuildRow seeds a new row's values and field
' read-only states, and OnFillComplete and OnProductPropertyChange reapply those states after a
' load or a product type change. The RateStructure and RateCode setters reject a structure/code
' pair that another row in the same container already has. Setting DefaultRateFlag or
' DefaultRateWebFlag clears it on sibling rows of the same structure, and clearing it falls back
' to SetDefaultForFirstRateCode. ShortPayProcCode and PercentFeeFlag push value and read-only
' rules into PricingList rows, and rate code lists are built on first use and kept in fields.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace ProductInfo
    <Serializable()>
    Public Class ProductRateCode
        Inherits Generated.ProductInfo.ProductRateCode


        ''' <summary>
        ''' Deserialization constructor for the Serializable attribute; it hands the stored state to
        ''' the generated base.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Container is the owning collection. IsKeyExists, SetDefaultForFirstRateCode and the
        ''' Change*Flag methods cast it to IProductRateCodes and walk its rows as siblings.
        ''' </summary>
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        ''' <summary>
        ''' Builds the object over an existing DataRow of the given container.
        ''' </summary>
        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Holds only active RATE codes for the product's subsystem. RateCodeList fills it on first
        ''' read, and its setter can replace it.
        ''' </summary>
        Private _RateCodeList As ICodeList = Nothing
        ''' <summary>
        ''' Holds the same RATE codes without the ActiveFlag filter, so inactive codes stay in it.
        ''' RateCodeWithOutActiveFlagList fills it once per instance.
        ''' </summary>
        Private _RateCodeWithOutActiveFlagList As API.Core.ICodeList = Nothing

        ''' <summary>
        ''' Built on first read and then reused, so a later change to the product's subsystem is not
        ''' reflected. RateCodeDescriptionDisplay and RateCodeDisplayList use it to resolve codes
        ''' that the active-only list would omit.
        ''' </summary>
        Private ReadOnly Property RateCodeWithOutActiveFlagList As API.Core.ICodeList
            Get
                If _RateCodeWithOutActiveFlagList Is Nothing Then
                    _RateCodeWithOutActiveFlagList = New CodeList()

                    ' Loads read-only ApplicationCodes filtered by subsystem and type RATE only,
                    ' with no ActiveFlag criterion, unlike RateCodeList.
                    Dim codes As API.ApplicationInfo.IApplicationCodes = GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes")
                    With codes
                        .FillMode = Enumerations.CollectionFillModeEnum.ReadOnly
                        .Filter.Add("Subsystem", Product.SubsystemString)
                        .Filter.Add("Type", "RATE")
                        .Fill()
                    End With
                    ' Each entry is keyed by the code, with the description as its text, so
                    ' callers can index the list by RateCodeString.
                    For Each item As API.ApplicationInfo.IApplicationCode In codes
                        _RateCodeWithOutActiveFlagList.Add(item.Code, item.Description)
                    Next
                End If

                Return _RateCodeWithOutActiveFlagList
            End Get
        End Property


        ''' <summary>
        ''' This row's product id, rate structure and rate code form the parent side of the new
        ''' membership subscription; the arguments name the subscribed product and rate.
        ''' </summary>
        Public Overrides Function CreateMemberSubscription(ByVal SubscriptionParentProduct As String, ByVal SubscriptionProductCode As String, ByVal SubscriptionRateStructure As String, ByVal SubscriptionRateCode As String, Optional ByVal IncludeAssociates As Boolean = False) As API.MembershipInfo.IMembershipRateSubscription
            Return MembershipRateSubscriptions.CreateMembershipSubscription(ProductId, RateStructureString, RateCodeString, SubscriptionParentProduct, SubscriptionProductCode, SubscriptionRateStructure, SubscriptionRateCode, IncludeAssociates)
        End Function

        ''' <summary>
        ''' Reading this property has a side effect: the result is passed to
        ''' CanNotDeleteCancellationFeeExistsIssue.Assert, so each read updates that issue's state
        ''' on this object to match whether any CancelFees rows exist.
        ''' </summary>
        Public Overrides ReadOnly Property IsCancellationFeeExists() As Boolean
            Get
                Dim result As Boolean = False

                If CancelFees.Count > 0 Then
                    result = True
                End If

                CanNotDeleteCancellationFeeExistsIssue.Assert(result, Me)
                Return result
            End Get
        End Property

        Public Overrides Sub Validate()
            MyBase.Validate()

            ' A fund product may not keep REJECT as its short-pay procedure. Validation replaces
            ' it with ADJUST for CASH or MEMO types and with AR for all others, so a PLEDGE row
            ' saved with REJECT leaves with AR.
            If Utilities.StringsEqual(Product.SubsystemString, "FND") AndAlso Utilities.StringsEqual(ShortPayProcCodeString, "REJECT") Then
                SetDefaultShortPayProcCodeForFundProduct()
            End If

            ' New MTG badge rows are forced to one badge. SetFieldsReadonly locks MaxBadges for
            ' BADGE types, so the lock is lifted for the write and then restored to its previous
            ' state.
            If IsNewObjectFlag AndAlso Me.MaxBadges <> 1 AndAlso Utilities.StringsEqual(Subsystem, "MTG") AndAlso String.Equals(Product.ProductTypeCodeString, "BADGE", StringComparison.InvariantCultureIgnoreCase) Then
                Dim isRO As Boolean = [ReadOnly]("MaxBadges")
                [ReadOnly]("MaxBadges") = False
                Me.MaxBadges = 1
                [ReadOnly]("MaxBadges") = isRO
            End If
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' Every default below reads the product's subsystem or type, so a row with no product
            ' keeps only the base defaults.
            If Product Is Nothing Then Return

            ' A Count of 1 means this is the only row in the container, so it becomes the default
            ' for both counter and web. The setters' sibling scans find nothing else to clear.
            If Container IsNot Nothing AndAlso Container.Count = 1 Then
                DefaultRateFlag = True
                DefaultRateWebFlag = True
            End If

            ' For an MTG BADGE product, SetDefaultsBySubsystem also gives 1, because BADGE is not
            ' in its excluded type list.
            If Utilities.StringsEqual(Subsystem, "MTG") AndAlso String.Equals(Product.ProductTypeCodeString, "BADGE", StringComparison.InvariantCultureIgnoreCase) Then
                MaxBadges = 1
            End If

            ' Order matters here. Per-subsystem values are set before the read-only states are
            ' applied, so those writes are not blocked. The WaiveShippingFlag line then overwrites
            ' the True that the ADV branch sets, replacing it with the product's ZeroPriceFlag.
            SetDefaultsBySubsystem()
            WaiveShippingFlag = Product.ZeroPriceFlag
            SetFieldsReadonly()
            ' Clears the percent fields on every pricing row and locks them according to the
            ' current PercentFeeFlag.
            SetPricingListReadOnly()

            If Utilities.StringsEqual(Product.SubsystemString.ToLower(), "adv") Then
                ' This goes through the PercentFeeFlag setter. It can refuse the value for ADV
                ' products that are included in the percent fee, and it resets the pricing rows
                ' again.
                PercentFeeFlag = Product.AdvertisingProduct.PercentFeeFlag
            End If
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            ' Loaded rows get the same read-only field states that BuildRow gives new ones.
            SetFieldsReadonly()
        End Sub

        Public Overrides Sub OnProductPropertyChange(ByVal PropertyName As String)
            ' Only a change to the product type matters. Other product property changes are
            ' ignored.
            If PropertyName = "ProductTypeCode" Then
                ' A fund product switched to a type other than CASH, PLEDGE or MATCHING_GIFT loses
                ' its agency discount. For example, a 10 percent discount on a PLEDGE product that
                ' becomes MEMO drops to 0, and the next call locks the field.
                If AgencyDiscountPct <> 0 AndAlso Utilities.StringsEqual(Product.SubsystemString, "FND") Then
                    If Not Utilities.StringInArr(Product.ProductTypeCodeString, "CASH", "PLEDGE", "MATCHING_GIFT") Then
                        AgencyDiscountPct = 0
                    End If
                End If

                SetAgencyDiscountReadonlyForFundProduct()

                ' The short-pay default is reapplied only while there are no pricing rows.
                ' Assigning ShortPayProcCode rewrites the min and max prices of matching pricing
                ' rows, so existing prices are left alone.
                If Utilities.StringsEqual(Product.SubsystemString, "FND") AndAlso PricingList.Count = 0 Then
                    SetDefaultShortPayProcCodeForFundProduct()
                End If
            End If
        End Sub

#Region " Extended Properties/Methods "

        Public Overrides ReadOnly Property SubsystemBasedPayFrequencyCode() As API.Core.ICodeList
            Get
                ' A new pay-frequency code list for the current subsystem is built on every read.
                ' Nothing is cached.
                Return New AppCode(Nothing, "", Subsystem, "PAY_FREQUENCY").List

            End Get
        End Property

        Public Overrides ReadOnly Property Subsystem() As String
            Get
                ' Returns an empty string when there is no product, so subsystem comparisons
                ' simply fail instead of dereferencing Nothing.
                If Product IsNot Nothing Then
                    Return Product.SubsystemString
                Else
                    Return ""
                End If
            End Get
        End Property

        Private Sub SetDefaultShortPayProcCodeForFundProduct()
            ' CASH and MEMO fund types get ADJUST and every other type gets AR. Each assignment is
            ' skipped when the code already matches, because the ShortPayProcCode setter rewrites
            ' the pricing rows on every write.
            If Utilities.StringInArr(Product.ProductTypeCodeString, "CASH", "MEMO") Then
                If Not Utilities.StringsEqual(ShortPayProcCodeString, "ADJUST") Then
                    ShortPayProcCode = ShortPayProcCode.List("ADJUST").ToCodeObject()
                End If
            Else
                If Not Utilities.StringsEqual(ShortPayProcCodeString, "AR") Then
                    ShortPayProcCode = ShortPayProcCode.List("AR").ToCodeObject()
                End If
            End If
        End Sub

        ''' <summary>
        ''' The discount is locked only for FND products whose type is outside CASH, PLEDGE and
        ''' MATCHING_GIFT. Products in any other subsystem leave it editable. oProduct is
        ''' dereferenced, so it must be set.
        ''' </summary>
        Private Sub SetAgencyDiscountReadonlyForFundProduct(ByVal oProduct As API.ProductInfo.IProduct)
            [ReadOnly]("AgencyDiscountPct") = Utilities.StringsEqual(oProduct.SubsystemString, "FND") AndAlso Not Utilities.StringInArr(oProduct.ProductTypeCodeString, "CASH", "PLEDGE", "MATCHING_GIFT")
        End Sub

        Private Sub SetAgencyDiscountReadonlyForFundProduct()
            SetAgencyDiscountReadonlyForFundProduct(Product)
        End Sub

        Private Sub SetFieldsReadonly()
            ' A parent that is itself a product takes precedence over the Product property, so the
            ' states follow whichever product object owns this row.
            Dim oProduct As API.ProductInfo.IProduct = If((ParentObject IsNot Nothing AndAlso TypeOf ParentObject Is API.ProductInfo.IProduct), DirectCast(ParentObject, API.ProductInfo.IProduct), Product)

            If Utilities.StringsEqual(oProduct.SubsystemString, "TRN") Then
                ' For TRN, units are editable only on SUBSCRIPTION products. In other subsystems
                ' this method leaves the NumberOfUnits read-only state as it is.
                [ReadOnly]("NumberOfUnits") = Not Utilities.StringsEqual(oProduct.ProductTypeCodeString, "SUBSCRIPTION")
            End If

            ' The three advertising flags are editable only when the product's subsystem is ADV.
            [ReadOnly]("AdvertisingFulfillsFrequencyFlag") = Not Utilities.StringsEqual(oProduct.SubsystemString, "ADV")
            [ReadOnly]("CreditsAdvertisingEarnedPageFlag") = Not Utilities.StringsEqual(oProduct.SubsystemString, "ADV")

            [ReadOnly]("UseAdvertisingScheduleFlag") = Not Utilities.StringsEqual(oProduct.SubsystemString, "ADV")
            ' MaxBadges is locked for MTG exam and badge products. The subsystem here comes from
            ' Product, while the type comes from oProduct.
            [ReadOnly]("MaxBadges") = Utilities.StringsEqual(Subsystem, "MTG") AndAlso (String.Equals(oProduct.ProductTypeCodeString, "EXAMPROD", StringComparison.InvariantCultureIgnoreCase) OrElse String.Equals(oProduct.ProductTypeCodeString, "BADGE", StringComparison.InvariantCultureIgnoreCase))

            SetAgencyDiscountReadonlyForFundProduct(oProduct)
            ' Shipping waiver is locked for zero-priced products, matching BuildRow's copy of
            ' ZeroPriceFlag into WaiveShippingFlag.
            [ReadOnly]("WaiveShippingFlag") = If(oProduct Is Nothing, False, oProduct.ZeroPriceFlag)
        End Sub

        Private Sub SetDefaultsBySubsystem()
            Select Case Subsystem
                ' MBR rates renew as themselves: same product, rate code and structure. The codes
                ' are written through .Code on the existing code objects, so the non-empty check
                ' in the RenewAs setters does not apply.
                Case "MBR"
                    RenewAsProductCode = Product.ProductCode
                    RenewAsRateCode.Code = RateCodeString
                    RenewAsRateStructure.Code = RateStructureString
                    ProrateAmountFlag = True
                    PayFrequencyCode = PayFrequencyCode.List("I").ToCodeObject()
                ' SUB rates get the same renew-as-self values plus prorating and back issues, and
                ' their units come from the subscription product.
                Case "SUB"
                    ProrateAmountFlag = True
                    BackIssuesFlag = True
                    RenewAsProductCode = Product.ProductCode
                    RenewAsRateCode.Code = RateCodeString
                    RenewAsRateStructure.Code = RateStructureString
                    If Product.SubscriptionProduct IsNot Nothing Then
                        ' A non-empty audit agency turns on auditing, which goes through the
                        ' IncludeInAuditFlag setter and may set the audit type to SC. VOLUME
                        ' fulfillment gives 1 unit and any other type gives 12.
                        If Product.SubscriptionProduct.AuditAgencyCodeString.Length > 0 Then IncludeInAuditFlag = True
                        GraceUnits = Product.SubscriptionProduct.DefaultGraceUnits

                        If Utilities.StringsEqual(Product.SubscriptionProduct.FulfillmentTypeCodeString, "VOLUME") Then
                            NumberOfUnits = 1
                        Else
                            NumberOfUnits = 12
                        End If
                    End If

                    PayFrequencyCode = PayFrequencyCode.List("I").ToCodeObject()
                ' MTG and XBT share this branch. XBT always gets 0 badges. MTG gets 1 unless the
                ' type is EXAMPROD, F, COURSE or EXAMPROCT, so an MTG COURSE product gets 0 and an
                ' MTG BADGE product gets 1.
                Case "MTG", "XBT"
                    If Utilities.StringsEqual(Subsystem, "MTG") AndAlso Not Utilities.StringInArr(Product.ProductTypeCodeString, "EXAMPROD", "F", "COURSE", "EXAMPROCT") Then
                        MaxBadges = 1
                    Else
                        MaxBadges = 0
                    End If
                Case "ADV"
                    WaiveShippingFlag = True

                    ' The commission percent is copied only when the organization unit has a
                    ' sales-commission row for ADV. Otherwise the existing value stays.
                    Dim salesCommissionObj As IBusinessObject = Product.OrganizationUnit.SalesCommissions.FindObject("Subsystem", "ADV")
                    If salesCommissionObj IsNot Nothing Then
                        SalesCommissionPercent = DirectCast(salesCommissionObj, API.ApplicationInfo.IApplicationOrganizationUnitSalesCommission).DefaultCommissionPercent
                    End If

                    ' The fulfills-frequency default comes from the organization unit's
                    ' advertising default for this product type, or False if there is none.
                    ' Credits earned page mirrors it.
                    AdvertisingFulfillsFrequencyFlag = GetDefaultFulfillFrequency()
                    CreditsAdvertisingEarnedPageFlag = AdvertisingFulfillsFrequencyFlag
                    AgencyDiscountPct = GetDefaultAgencyDiscountPct()
                Case "FND"
                    SetDefaultShortPayProcCodeForFundProduct()

                    ' Only FND pledge products take their period and pay frequency from the
                    ' application runtime parameters.
                    If Utilities.StringsEqual(Product.Subsystem.Code, "FND") AndAlso Utilities.StringsEqual(Product.ProductTypeCodeString, "PLEDGE") Then
                        NumberOfUnits = App.ApplicationRuntimeParameters.DefaultPledgePeriod
                        PayFrequencyCode.Code = App.ApplicationRuntimeParameters.DefaultPledgePayFrequency
                    End If
                Case "TRN"
                    ' TRN subscription products take their units from the transcript's service
                    ' time limit. Other TRN types get 0, and nothing changes when the product has
                    ' no transcript.
                    If Product IsNot Nothing AndAlso Not Product.Transcript Is Nothing Then
                        If Utilities.StringsEqual(Product.ProductTypeCodeString, "SUBSCRIPTION") Then
                            NumberOfUnits = Product.Transcript.TimeLimitOnService
                        Else
                            NumberOfUnits = 0
                        End If
                    End If
            End Select
        End Sub

        Private Function GetDefaultFulfillFrequency() As Boolean
            ' Looks up the organization unit's advertising default row whose ProductTypeCode
            ' matches this product's type.
            Dim oAdvertisingProdDefault As IBusinessObject = Product.OrganizationUnit.AdvertisingProductDefaults.FindObject("ProductTypeCode", Product.ProductTypeCodeString)

            If oAdvertisingProdDefault IsNot Nothing Then
                Return DirectCast(oAdvertisingProdDefault, API.ApplicationInfo.IApplicationOrganizationUnitAdvertisingProdDefault).DefaultFulfillsFreqFlag
            End If

            Return False
        End Function

        Private Function GetDefaultAgencyDiscountPct() As Decimal
            ' When the product has no organization unit, the function ends without a Return and
            ' yields Decimal zero.
            If Product.OrganizationUnit IsNot Nothing Then Return Product.OrganizationUnit.DefaultAdvertisingAgencyDiscPercent
        End Function

        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            ' Marking the child unfilled makes its next access reload it. ProductId uses this so
            ' Product follows the new id.
            If Me.Children(ChildObjectName) IsNot Nothing Then
                Me.Children(ChildObjectName).IsFilled = False
            End If
        End Sub

        ''' <summary>
        ''' True when some other row in the container (different Guid) already has this
        ''' structure/code pair. Unlike the other sibling scans, rows marked for deletion are
        ''' counted here too.
        ''' </summary>
        Private Function IsKeyExists(ByVal RateStructure As String, ByVal RateCode As String) As Boolean
            For Each oItem As API.ProductInfo.IProductRateCode In DirectCast(Me.Container, API.ProductInfo.IProductRateCodes)

                If Utilities.StringsEqual(oItem.RateStructureString, RateStructure) AndAlso Utilities.StringsEqual(oItem.RateCodeString, RateCode) AndAlso Guid <> oItem.Guid Then
                    Return True
                End If
            Next

            Return False
        End Function

        Private Sub SetDefaultForFirstRateCode()
            Dim rateStructureExistsCounter As Integer
            Dim productRateCode As API.ProductInfo.IProductRateCode

            ' Counts the non-deleted rows in the container that share this row's rate structure,
            ' this row included.
            For Each productRateCode In DirectCast(Me.Container, API.ProductInfo.IProductRateCodes)
                If productRateCode.ObjectState <> BusinessObjectState.MarkedForDeletion AndAlso Utilities.StringsEqual(productRateCode.RateStructureString, RateStructureString) Then
                    rateStructureExistsCounter += 1
                End If
            Next

            ' The only row in its structure is always the default. Clearing either flag on it runs
            ' its setter, which calls back here and sets the flag on again.
            If rateStructureExistsCounter = 1 Then
                DefaultRateFlag = True
                DefaultRateWebFlag = True
            Else
                rateStructureExistsCounter = 0

                Dim defaultFlagItemCounter As Integer
                Dim rateWebFlagItemCounter As Integer

                ' With several rows in the structure, this row claims each flag only when no row
                ' holds it. For example, if the only default among three rows is cleared, the
                ' count is 0 and this row takes the flag back.
                For Each productRateCode In DirectCast(Me.Container, API.ProductInfo.IProductRateCodes)
                    If productRateCode.ObjectState <> BusinessObjectState.MarkedForDeletion AndAlso Utilities.StringsEqual(productRateCode.RateStructureString, RateStructureString) Then
                        If productRateCode.DefaultRateFlag Then
                            defaultFlagItemCounter += 1
                        End If

                        If productRateCode.DefaultRateWebFlag Then
                            rateWebFlagItemCounter += 1
                        End If
                    End If
                Next

                If defaultFlagItemCounter = 0 Then DefaultRateFlag = True
                If rateWebFlagItemCounter = 0 Then DefaultRateWebFlag = True
            End If
        End Sub

        Private Sub SetReadOnlyPricingControls()
            ' Only pricing rows with this row's rate code and structure are touched.
            If PricingList.Count > 0 Then
                Dim productPricing As API.ProductInfo.IProductPricing
                For Each productPricing In PricingList
                    If Utilities.StringsEqual(productPricing.RateCodeString, RateCodeString) AndAlso Utilities.StringsEqual(productPricing.RateStructureString, RateStructureString) Then
                        ' Both limits are unlocked first, so the writes in the branches below are
                        ' not blocked by an earlier lock.
                        productPricing.ReadOnly("MinPrice") = False
                        productPricing.ReadOnly("MaxPrice") = False
                        ' REJECT pins the range to the price. A price of 50 gives min, max and
                        ' fair market value of 50, both limits locked, and write-off tolerance
                        ' editable.
                        If Utilities.StringsEqual(ShortPayProcCodeString, "REJECT") Then
                            productPricing.MinPrice = productPricing.Price
                            productPricing.MaxPrice = productPricing.Price
                            productPricing.FairMarketValue = productPricing.Price
                            productPricing.ReadOnly("MinPrice") = True
                            productPricing.ReadOnly("MaxPrice") = True
                            productPricing.ReadOnly("WriteoffTolerance") = False
                        ElseIf Utilities.StringsEqual(ShortPayProcCodeString, "AR") Then
                            productPricing.MinPrice = 0
                            productPricing.MaxPrice = productPricing.Price
                            productPricing.FairMarketValue = productPricing.Price
                            productPricing.ReadOnly("MinPrice") = False
                            productPricing.ReadOnly("MaxPrice") = True
                            productPricing.ReadOnly("WriteoffTolerance") = False
                        ElseIf Utilities.StringsEqual(ShortPayProcCodeString, "ADJUST") Then
                            productPricing.MinPrice = 0
                            productPricing.MaxPrice = productPricing.Price
                            productPricing.FairMarketValue = productPricing.Price
                            productPricing.ReadOnly("MinPrice") = False
                            productPricing.ReadOnly("MaxPrice") = False
                            productPricing.ReadOnly("WriteoffTolerance") = True
                        End If
                    End If
                Next
            End If
        End Sub

        Private Function GetSortOrder(ByVal RateStructure As String) As Integer
            Dim counter As Integer
            ' Scans Product.RateCodes rather than the container, counting non-deleted rows in the
            ' given structure. If this row is already in that collection, it is counted too.
            For Each productRateCode As API.ProductInfo.IProductRateCode In Product.RateCodes
                If productRateCode.ObjectState <> BusinessObjectState.MarkedForDeletion AndAlso Utilities.StringsEqual(productRateCode.RateStructureString, RateStructure) Then
                    counter += 1
                End If
            Next
            Return counter
        End Function

        Private Sub ChangeDefaultRateFlag()
            ' Runs only when a rate structure is set, because siblings are matched on it.
            If Product IsNot Nothing AndAlso RateStructure IsNot Nothing AndAlso RateStructureString IsNot Nothing AndAlso RateStructureString.Length > 0 Then
                ' Rows are matched by UniqueKey, so this row keeps its flag. Each sibling's
                ' DefaultRateFlag setter runs on the way, and its recount finds this row already
                ' true because the base value was stored before this call.
                For Each RateCodeObj As API.ProductInfo.IProductRateCode In DirectCast(Me.Container, API.ProductInfo.IProductRateCodes)
                    If RateCodeObj.ObjectState <> BusinessObjectState.MarkedForDeletion AndAlso
                            RateCodeObj.UniqueKey <> Me.UniqueKey AndAlso
                            Utilities.StringsEqual(RateCodeObj.RateStructureString, RateStructureString) AndAlso
                            RateCodeObj.DefaultRateFlag = True Then
                        RateCodeObj.DefaultRateFlag = False
                    End If
                Next
            End If
        End Sub

        Private Sub ChangeDefaultWebRateFlag()
            ' Same as the default-rate scan, but the guard also requires a rate code.
            If Product IsNot Nothing AndAlso RateCode IsNot Nothing AndAlso RateCodeString IsNot Nothing AndAlso RateCodeString.Length > 0 AndAlso RateStructure IsNot Nothing AndAlso RateStructureString IsNot Nothing AndAlso RateStructureString.Length > 0 Then
                For Each RateCodeObj As API.ProductInfo.IProductRateCode In DirectCast(Me.Container, API.ProductInfo.IProductRateCodes)
                    If RateCodeObj.ObjectState <> BusinessObjectState.MarkedForDeletion AndAlso
                            RateCodeObj.UniqueKey <> Me.UniqueKey AndAlso
                            Utilities.StringsEqual(RateCodeObj.RateStructureString, RateStructureString) AndAlso
                            RateCodeObj.DefaultRateWebFlag = True Then
                        RateCodeObj.DefaultRateWebFlag = False
                    End If
                Next
            End If
        End Sub

        Private Sub SetDefaultRateFlag()
            If Product IsNot Nothing AndAlso Not RateCodeString Is Nothing AndAlso RateCodeString.Length > 0 AndAlso RateStructure IsNot Nothing AndAlso RateStructureString IsNot Nothing AndAlso RateStructureString.Length > 0 Then
                ' Product-level rate defaults are consulted only when some exist. Otherwise the
                ' row falls back to the sibling-count rule.
                If Not Me.Product.SubsystemRateDefaults.Count = 0 Then
                    Dim criteria As New Specialized.ListDictionary()
                    criteria.Add("RateStructure", Me.RateStructure)
                    criteria.Add("DefaultRateCode", RateCode)
                    ' The lookup matches on both the rate structure and this row's rate code.
                    Dim oDefaultRate As API.ProductInfo.IRateStructureDefaultRate = Me.Product.SubsystemRateDefaults.FindObject(criteria)
                    If oDefaultRate IsNot Nothing Then
                        ' A matching default entry that is marked as the structure's default rate
                        ' sets both flags and skips the sibling-count rule.
                        If oDefaultRate.DefaultRateStuctureRateFlag = True Then
                            DefaultRateFlag = True
                            DefaultRateWebFlag = True
                            Exit Sub
                        End If
                    End If
                End If
                SetDefaultForFirstRateCode()
            End If
        End Sub

        Private Function GetComponentPackage(ByVal ProductId As Long) As API.ProductInfo.IProduct
            ' Fills a read-only Products collection by id and returns a product only when exactly
            ' one is found. Otherwise it returns Nothing.
            Dim oProducts As API.ProductInfo.IProducts = GetCollectionReadOnly(Enumerations.NamespaceEnum.ProductInfo, "Products")
            oProducts.Fill(ProductId)
            If oProducts.Count = 1 Then
                Return oProducts(0)
            Else
                Return Nothing
            End If
        End Function

        Private Function GetOrdersCountForRate() As Integer
            ' Counts ORDER_DETAIL rows for this product, rate code and rate structure. If the
            ' query fails or returns no row, the function ends without a Return and yields 0.
            Dim RowCountRequest As New SqlObjects.RowCountRequest("OrdersCount")
            RowCountRequest.Tables.Add("ORDER_DETAIL", "ORDER_DETAIL")
            RowCountRequest.QueryParameters.Add("ORDER_DETAIL", "PRODUCT_ID", "PRODUCT_ID", Me.ProductId)
            RowCountRequest.QueryParameters.Add("ORDER_DETAIL", "RATE_CODE", "RATE_CODE", Me.RateCodeString)
            RowCountRequest.QueryParameters.Add("ORDER_DETAIL", "RATE_STRUCTURE", "RATE_STRUCTURE", Me.RateStructureString)
            Dim queryResult As SqlObjects.IQueryResult = App.Execute(RowCountRequest)
            If queryResult.Success AndAlso queryResult.DataSet.Tables(0).Rows.Count > 0 Then
                Return CInt(queryResult.DataSet.Tables(0).Rows(0)(0))
            End If
        End Function

#End Region

#Region " Properties "

        Public Overrides Property DefaultRateFlag() As Boolean
            Get
                Return MyBase.DefaultRateFlag
            End Get
            Set(ByVal value As Boolean)
                ' The base value is stored before sibling adjustments, so the recounts triggered
                ' in siblings see this row's new value.
                MyBase.DefaultRateFlag = value
                If value Then
                    ChangeDefaultRateFlag()
                Else
                    ' Turning the flag off may turn it straight back on when no other row in the
                    ' structure holds it.
                    SetDefaultForFirstRateCode()
                End If
            End Set
        End Property

        Public Overrides Property DefaultRateWebFlag() As Boolean
            Get
                Return MyBase.DefaultRateWebFlag
            End Get
            Set(ByVal value As Boolean)
                ' Same pattern as DefaultRateFlag, applied to the web default.
                MyBase.DefaultRateWebFlag = value
                If value Then
                    ChangeDefaultWebRateFlag()
                Else
                    SetDefaultForFirstRateCode()
                End If
            End Set
        End Property

        Public Overrides Property PercentFeeFlag() As Boolean
            Get
                Return MyBase.PercentFeeFlag
            End Get
            Set(ByVal value As Boolean)
                Dim prevVal = MyBase.PercentFeeFlag

                If PricingList IsNot Nothing Then
                    SetPricingListReadOnly()
                End If

                MyBase.PercentFeeFlag = value

                ' On ADV products whose advertising product is included in the percent fee,
                ' turning the flag on is refused. The issue is raised and the previous value
                ' restored. Any other write clears the issue.
                If value AndAlso Utilities.StringsEqual(Subsystem.ToUpper(), "ADV") AndAlso Product.AdvertisingProduct IsNot Nothing AndAlso Product.AdvertisingProduct.IncludeInPercentFeeFlag Then
                    PercentFeeFlagIssue.Assert(True, Me)
                    MyBase.PercentFeeFlag = prevVal
                Else
                    PercentFeeFlagIssue.Assert(False, Me)
                End If

                ' Runs after the value has settled, including a revert, so the pricing rows' locks
                ' match the stored flag.
                If PricingList IsNot Nothing Then
                    SetPricingListReadOnly()
                End If
            End Set
        End Property

        Private Sub SetPricingListReadOnly()
            For Each item As API.ProductInfo.IProductPricing In PricingList
                ' Fields are unlocked so they can be cleared. Every call therefore wipes the
                ' percent method, percent and schedule id on all pricing rows.
                item.ReadOnly("PercentCalculationMethodCode") = False
                item.ReadOnly("PricePercent") = False
                item.ReadOnly("AdvertisingScheduleId") = False

                item.PercentCalculationMethodCode.Code = ""
                item.PricePercent = Decimal.Zero
                item.AdvertisingScheduleId = ""

                ' Percent fields are editable only while PercentFeeFlag is on. The advertising
                ' schedule is editable only while it is off.
                item.ReadOnly("PercentCalculationMethodCode") = Not PercentFeeFlag
                item.ReadOnly("PricePercent") = Not PercentFeeFlag
                item.ReadOnly("AdvertisingScheduleId") = PercentFeeFlag
            Next
        End Sub

        Public Overrides Property AuditTypeCode As API.Core.ICode
            Get
                Return MyBase.AuditTypeCode
            End Get
            Set(ByVal value As API.Core.ICode)
                ' Audit type writes are kept only for SUB rates. All other writes are dropped.
                If Utilities.StringsEqual(Subsystem, "SUB") Then
                    MyBase.AuditTypeCode = value
                End If
            End Set
        End Property

        Public Overrides Property NumberOfUnits() As Integer
            Get
                Return Getter("NumberOfUnits")
            End Get
            Set(ByVal value As Integer)
                ' Only membership, subscription, advertising, fund and transcript rates store units.
                ' Writes in any other subsystem are dropped silently.
                If Utilities.StringsEqual(Subsystem, "MBR") OrElse Utilities.StringsEqual(Subsystem, "SUB") OrElse Utilities.StringsEqual(Subsystem, "ADV") OrElse Utilities.StringsEqual(Subsystem, "FND") OrElse Utilities.StringsEqual(Subsystem, "TRN") Then
                    Setter("NumberOfUnits", value)
                End If
            End Set
        End Property

        Public Overrides Property ShortPayProcCode As API.Core.ICode
            Get
                Return MyBase.ShortPayProcCode
            End Get
            Set(ByVal value As API.Core.ICode)
                MyBase.ShortPayProcCode = value

                ' Every assignment, even of the same code, rewrites the matching pricing rows'
                ' limits through SetReadOnlyPricingControls.
                SetReadOnlyPricingControls()
            End Set
        End Property

        Public Overrides Property RenewAsProductCode As String
            Get
                Return Getter("RenewAsProductCode")
            End Get
            Set(ByVal value As String)
                ' Renew-as values are kept only for MBR and SUB rates.
                If Utilities.StringsEqual(Subsystem, "MBR") OrElse Utilities.StringsEqual(Subsystem, "SUB") Then
                    Setter("RenewAsProductCode", value)
                End If
            End Set
        End Property

        Public Overrides Property RenewAsRateCode As API.Core.ICode
            Get
                ' The code list is filled once, with the schema's Subsystem parameter set to the
                ' product's subsystem, so the list holds only that subsystem's rate codes.
                If MyBase.RenewAsRateCode.List.Count = 0 Then
                    CType(Schema("RenewAsRateCode"), CodePropertyInfo).Parameters("Subsystem").Value = Product.SubsystemString
                    MyBase.RenewAsRateCode.FillList()
                End If

                Return Getter("RenewAsRateCode")
            End Get
            Set(ByVal value As API.Core.ICode)
                If Utilities.StringsEqual(Subsystem, "MBR") OrElse Utilities.StringsEqual(Subsystem, "SUB") Then
                    ' An empty code is ignored, so an existing renew-as code is never blanked
                    ' through this setter.
                    If value.Code.Length > 0 Then Setter("RenewAsRateCode", value)
                End If
            End Set
        End Property

        Public Overrides Property RenewAsRateStructure As API.Core.ICode
            Get
                Return Getter("RenewAsRateStructure")
            End Get
            Set(ByVal value As API.Core.ICode)
                If Utilities.StringsEqual(Subsystem, "MBR") OrElse Utilities.StringsEqual(Subsystem, "SUB") Then
                    If value.Code.Length > 0 Then Setter("RenewAsRateStructure", value)
                End If
            End Set
        End Property
        Public Overrides Property RateStructure() As Core.ICode
            Get
                Return MyBase.RateStructure
            End Get
            Set(ByVal Value As Core.ICode)
                ' The duplicate check pairs the proposed structure with the current rate code.
                Dim isKeyExistsflg = IsKeyExists(Value.Code, RateCodeString)
                Dim sIssueKey As String = String.Empty
                RateStructureRateCodeAlreadyExistsIssue.Assert(isKeyExistsflg, Me)
                If Not isKeyExistsflg Then
                    ' On success the sort order is recomputed from the structure's row count,
                    ' default flags are reassessed, and the structure is mirrored into
                    ' RenewAsRateStructure, which is kept only for MBR and SUB.
                    MyBase.RateStructure = Value
                    Me.SortOrder = GetSortOrder(RateStructureString)
                    SetDefaultRateFlag()
                    RenewAsRateStructure = Value
                Else
                    ' On a duplicate the value is not stored. The change notification lets bound
                    ' views show the old structure again.
                    NotifyPropertyChanged("RateStructure")

                End If
                sIssueKey = RateStructureRateCodeAlreadyExistsIssue.GetKey(Me)

                ' Once the duplicate issue has been responded to, it is removed, so an
                ' acknowledged conflict does not keep blocking the row.
                If Me.ValidationIssues.Contains(sIssueKey) Then

                    If Me.ValidationIssues(sIssueKey).Responded = True Then

                        Me.ValidationIssues.Remove(sIssueKey)
                    End If
                End If
            End Set
        End Property

        Public Overrides Property RateCode() As Core.ICode
            Get

                ' The list is filled once, for the product's subsystem, by the same
                ' schema-parameter pattern as RenewAsRateCode.
                If MyBase.RateCode.List.Count = 0 Then

                    CType(Schema("RateCode"), CodePropertyInfo).Parameters("Subsystem").Value = Product.SubsystemString
                    MyBase.RateCode.FillList()

                End If
                Return MyBase.RateCode
            End Get
            Set(ByVal Value As Core.ICode)
                ' The duplicate check pairs the current structure with the proposed code.
                Dim isKeyExistsflg = IsKeyExists(RateStructureString, Value.Code)
                Dim sIssueKey As String = String.Empty
                RateStructureRateCodeAlreadyExistsIssue.Assert(isKeyExistsflg, Me)
                If Not isKeyExistsflg Then
                    MyBase.RateCode = Value
                    ' The description is copied and also cached, so RateCodeDescriptionDisplay
                    ' need not look it up.
                    Me.Description = MyBase.RateCode.Description
                    _RateCodeDescription = MyBase.RateCode.Description
                    SetDefaultRateFlag()
                    RenewAsRateCode = Value
                    ' The units default comes from the product's rate-code collection. It is
                    ' dropped for subsystems that NumberOfUnits does not store.
                    NumberOfUnits = Product.RateCodes.GetDefaultUnits(Me)
                Else
                    NotifyPropertyChanged("RateCode")
                End If
                sIssueKey = RateStructureRateCodeAlreadyExistsIssue.GetKey(Me)
                If Me.ValidationIssues.Contains(sIssueKey) Then

                    If Me.ValidationIssues(sIssueKey).Responded = True Then
                        Me.ValidationIssues.Remove(sIssueKey)
                    End If
                End If

                ' This step runs whether or not the new code was accepted, using the stored
                ' RateCodeString. For SUB volume products, a rate code whose SUB RATE entry has
                ' Option1 SC forces prorating and 1 unit, overriding the default above.
                If Utilities.StringsEqual(Product.SubsystemString, "SUB") AndAlso Utilities.StringsEqual(Product.SubscriptionProduct.FulfillmentTypeCodeString, "VOLUME") Then
                    Dim oApplicationCodeObject As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("SUB", "RATE", RateCodeString)
                    If oApplicationCodeObject IsNot Nothing AndAlso Utilities.StringsEqual(oApplicationCodeObject.Option1, "SC") Then
                        ProrateAmountFlag = True
                        NumberOfUnits = 1
                    End If

                End If

            End Set
        End Property

        Public Overrides Property IncludeInAuditFlag() As Boolean
            Get
                Return MyBase.IncludeInAuditFlag
            End Get
            Set(ByVal value As Boolean)
                Dim prevVal = MyBase.IncludeInAuditFlag
                MyBase.IncludeInAuditFlag = value
                ' The audit type changes only when the flag actually changes value, and only to SC
                ' for rate codes whose SUB RATE entry has Option1 SC.
                If Not MyBase.IncludeInAuditFlag = prevVal Then
                    Dim oApplicationCodeObject As API.ApplicationInfo.IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("SUB", "RATE", RateCodeString)
                    If oApplicationCodeObject IsNot Nothing AndAlso Utilities.StringsEqual(oApplicationCodeObject.Option1, "SC") Then
                        AuditTypeCodeString = "SC"
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ProductId() As Long
            Get
                Return Getter("ProductId")
            End Get
            Set(ByVal value As Long)
                ' The product id can be changed only while the object is in Edit state. The
                ' Product child is then reloaded, and the issue is raised when no product exists
                ' for the new id.
                If ObjectState = BusinessObjectState.Edit Then
                    Setter("ProductId", value)
                    RefreshChildObject("Product")
                    InvalidProductIssue.Assert(Product Is Nothing, Me, value)
                End If
            End Set
        End Property

        Public Overrides Property ComponetPackageId() As Long
            Get
                Return MyBase.ComponetPackageId
            End Get
            Set(ByVal value As Long)
                ' For a Long, Nothing is 0. A zero id stores a null column and drops the cached
                ' package.
                If value = Nothing Then
                    SetNull("ComponetPackageId")
                    MyBase.ComponentPackage = Nothing
                Else
                    MyBase.ComponetPackageId = value
                    ' Reading the property makes its getter reload the package when the cached one
                    ' belongs to a different id.
                    Dim ComponentPackageValue = ComponentPackage 'To invalidate collection, if needed
                End If
            End Set
        End Property

        Public Overrides Property ComponentPackage() As API.ProductInfo.IProduct

            Get
                ' The package is loaded only for a positive id, and only when none is cached or
                ' the cached product's id differs.
                If ComponetPackageId > 0 AndAlso (MyBase.ComponentPackage Is Nothing OrElse MyBase.ComponentPackage.ProductId <> ComponetPackageId) Then
                    MyBase.ComponentPackage = GetComponentPackage(ComponetPackageId)
                End If

                Return MyBase.ComponentPackage
            End Get

            Set(ByVal Value As API.ProductInfo.IProduct)

            End Set
        End Property

        Public Overrides ReadOnly Property IsRateStructureValid As Boolean
            Get

                ' True when the application cache holds this rate structure for the current
                ' organization and organization unit.
                Return IIf(Not CachedApplicationData.ApplicationDataCache.RateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId, RateStructureString) Is Nothing, True, False)

            End Get
        End Property

        Public Overrides Property RateCodeList As ICodeList
            Get
                If _RateCodeList Is Nothing Then
                    _RateCodeList = New CodeList()
                    Dim codes As API.ApplicationInfo.IApplicationCodes = GetCollection(Enumerations.NamespaceEnum.ApplicationInfo, "ApplicationCodes")
                    With codes
                        .FillMode = Enumerations.CollectionFillModeEnum.ReadOnly
                        .Filter.Add("Subsystem", Product.SubsystemString)
                        .Filter.Add("Type", "RATE")
                        ' Unlike RateCodeWithOutActiveFlagList, only codes with ActiveFlag Y are
                        ' loaded.
                        .Filter.Add("ActiveFlag", "Y")
                        .Fill()
                    End With
                    For Each item As API.ApplicationInfo.IApplicationCode In codes
                        _RateCodeList.Add(item.Code, item.Description)
                    Next


                End If
                Return _RateCodeList
            End Get
            Set(ByVal value As ICodeList)
                ' Assigning replaces the cached list. Assigning Nothing makes the next read
                ' rebuild it.
                _RateCodeList = value
            End Set
        End Property

        Public Overrides ReadOnly Property IsOrderExistsForRate As Boolean
            Get
                ' The order count is queried on every read. OrderExistsIssue is added once, with
                ' the key check preventing duplicates, and removed as soon as no orders remain.
                Dim key = OrderExistsIssue.GetKey(Me)
                Dim ordersCount As Integer = GetOrdersCountForRate()

                If ordersCount > 0 Then
                    If Not ValidationIssues.Contains(key) Then
                        ValidationIssues.Add(New OrderExistsIssue(Me, "Rate Code"))
                    End If
                    Return True
                Else
                    If ValidationIssues.Contains(key) Then
                        ValidationIssues.Remove(key)
                    End If
                    Return False
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property CanDelete As Boolean
            Get
                Dim canDel = True
                ' The order query runs only when the base allows deletion, so the order issue is
                ' updated only in that case.
                If MyBase.CanDelete Then
                    If Me.IsOrderExistsForRate Then
                        canDel = False
                    End If
                Else
                    canDel = False
                End If

                Return canDel
            End Get
        End Property

        ''' <summary>
        ''' Cached description, set by the RateCode setter or filled lazily by
        ''' RateCodeDescriptionDisplay.
        ''' </summary>
        Dim _RateCodeDescription As String = String.Empty
        Public Overrides ReadOnly Property RateCodeDescriptionDisplay As String
            Get
                If String.IsNullOrEmpty(_RateCodeDescription) Then
                    ' Looks up the code in the list that includes inactive codes, so a row whose
                    ' rate code has since been deactivated still shows its description.
                    _RateCodeDescription = RateCodeWithOutActiveFlagList(RateCodeString).Description
                End If
                Return _RateCodeDescription
            End Get
        End Property

        ''' <summary>
        ''' Captures RateCode.List on first use and keeps it for later reads.
        ''' </summary>
        Dim _RateCodeDisplayListOnlyActive As ICodeList = Nothing
        Public Overrides ReadOnly Property RateCodeDisplayList As API.Core.ICodeList
            Get
                Dim CodesList As API.Core.ICodeList = Nothing

                ' Reading RateCodeWithOutActiveFlagList here builds it, which is why the field can
                ' be returned directly just below. Existing rows whose code has no real
                ' description, empty or equal to the code, get the list that includes inactive
                ' codes, so the stored code has an entry.
                If (Not Me.IsNewObjectFlag) AndAlso (RateCodeWithOutActiveFlagList IsNot Nothing) Then
                    If String.IsNullOrEmpty(RateCode.Description) OrElse Utilities.StringsEqual(RateCode.Code, RateCode.Description) Then
                        CodesList = _RateCodeWithOutActiveFlagList
                        Return CodesList
                    End If
                End If

                ' New rows, and existing rows with a proper description, get the active-code list,
                ' captured once.
                If (_RateCodeDisplayListOnlyActive Is Nothing) Then
                    _RateCodeDisplayListOnlyActive = RateCode.List
                End If

                CodesList = _RateCodeDisplayListOnlyActive

                Return CodesList
            End Get
        End Property


#End Region

    End Class
End Namespace
