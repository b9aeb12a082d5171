' Extends the generated product business object with the rules for its status, dates, segment
' fields and subsystem checks, and with lazily loaded lists of related products, coupons,
' discounts and text. BuildRow and OnFillComplete set which fields are read-only and clear the
' cached lists, so anything read after a refill is rebuilt from the new data. The
' RevenueDistributionDate setter and the RevenueDistributionGroups getter share the
' _FillRevenueDistributionGroups flag: the setter marks the groups stale and the getter rebuilds
' them for that date. Several setters write to related objects (inventory, web control, accounts,
' meeting) as well as to the product itself.
Imports System.ComponentModel
Imports System.Linq
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.Common
Imports CALNENIX.Enumerations

Namespace ProductInfo
Partial Public Class Product
    Inherits CALNENIX.API.Generated.ProductInfo.Product

#Region "Overrides"
    Public Overrides Property RevenueDistributionGroups() As IProductRevenueDistributions
        Get
            Dim Rd As IProductRevenueDistribution

            ' The groups are rebuilt when the date setter has marked them stale or when none are
            ' loaded yet.
            If _FillRevenueDistributionGroups OrElse MyBase.RevenueDistributionGroups.Count = 0 Then
                'Load Revenue Distributions
                MyBase.RevenueDistributionGroups = CType(GetCollection(NamespaceEnum.ProductInfo, "ProductRevenueDistributions"), CALNENIX.API.ProductInfo.IProductRevenueDistributions)

                ' With no date set (Date.MinValue) the list stays empty and the flag is left on,
                ' so every read reloads it until a date is set.
                If RevenueDistributionDate > Date.MinValue Then
                    _FillRevenueDistributionGroups = False

                    For Each Rd In Me.RevenueDistributions
                        ' Example: with the date set to D2 and distributions beginning on D1, D2
                        ' and D2 (the last one deleted), only the live D2 entry joins the group.
                        If Rd.ObjectState <> BusinessObjectState.Deleted AndAlso Rd.EffectiveBeginDate = RevenueDistributionDate Then
                            MyBase.RevenueDistributionGroups.Add(Rd)
                        End If
                    Next
                End If
            End If

            Return MyBase.RevenueDistributionGroups
        End Get
        Set(ByVal value As IProductRevenueDistributions)

        End Set
    End Property

    Public Overrides Property RevenueDistributionDate() As Date
        Get
            Return MyBase.RevenueDistributionDate
        End Get
        Set(ByVal value As Date)
            ' The groups are also marked stale when the first cached group belongs to another
            ' product id. Reading RevenueDistributionGroups here goes through its getter, which
            ' may reload the groups using the old date before the new one is stored.
            If MyBase.RevenueDistributionDate <> value OrElse (RevenueDistributionGroups.Count > 0 AndAlso RevenueDistributionGroups(0).ProductId <> Me.ProductId) Then
                _FillRevenueDistributionGroups = True
            End If
            MyBase.RevenueDistributionDate = value
        End Set
    End Property

    Public Overrides Property SegmentControlFlag() As Boolean
        Get
            Return MyBase.SegmentControlFlag
        End Get
        Set(value As Boolean)
            MyBase.SegmentControlFlag = value

            ' The segment fields are unlocked first so that the SegmentRuleCode setter below can
            ' write the qualifiers and description. Passing True makes the fields editable.
            SetSegmentControlReadOnly(True)

            ' Turning the flag on applies the product rule code from the SegmentRuleCode list.
            ' Turning it off assigns an empty code, which makes the SegmentRuleCode setter clear
            ' the dependent fields.
            If MyBase.SegmentControlFlag Then
                Me.SegmentRuleCode = SegmentRuleCode.List("PRODUCT").ToCodeObject()
            Else
                Me.SegmentRuleCode = CType(New CALNENIX.API.Core.Code(""), CALNENIX.API.Core.ICode)
            End If

            ' The fields are then locked or unlocked to match the new flag: they stay editable
            ' only while segment control is on.
            SetSegmentControlReadOnly(value)
        End Set
    End Property

    ''' <summary>
    ''' Sets the read-only state of the four segment fields together, as the inverse of Enable.
    ''' </summary>
    Private Sub SetSegmentControlReadOnly(Enable As Boolean)
        MyBase.ReadOnly("SegmentRuleCode") = Not Enable
        MyBase.ReadOnly("SegmentQualifier1") = Not Enable
        MyBase.ReadOnly("SegmentQualifier2") = Not Enable
        MyBase.ReadOnly("SegmentDescription") = Not Enable
    End Sub

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        SetAdvertisingProductReadOnly()
        SetFieldsReadonly()

        ' Products in the FND subsystem are marked as donations each time the row is built.
        IsDonationFlag = Utilities.StringsEqual(SubsystemString, "FND")
    End Sub

    Private Sub SetFieldsReadonly()
        ' Orders availability and renewal are locked only for MBR products of type CAC. All other
        ' products get both fields editable, because the value is recomputed on each call.
        MyBase.ReadOnly("AvailableToOrdersFlag") = (IsMBRProduct AndAlso StringsEqual(ProductTypeCodeString(), "CAC"))
        MyBase.ReadOnly("RenewableFlag") = (IsMBRProduct AndAlso StringsEqual(ProductTypeCodeString(), "CAC"))
    End Sub

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()

        ' Clears each cached text and booth list so that the next read rebuilds it from the
        ' freshly filled data. The thank-you text list is not reset here.
        _LocalTextListLong = Nothing
        _LocalTextListShort = Nothing
        _LocalTextListProductDescription = Nothing
        _LocalTextListRelated = Nothing
        _BoothsWithBoothNumber = Nothing
        _LocalTextListRelated = Nothing
        _refreshText = True


        ' Reapplies the segment field lock that matches the loaded flag, because a fill does not
        ' run the SegmentControlFlag setter.
        SetSegmentControlReadOnly(SegmentControlFlag)

        ' Standing (type S) INV products always need a rate definition. XBT products other than
        ' exhibitions get the master flag and the available date locked.
        If IsINVProduct AndAlso StringsEqual(Me.ProductTypeCodeString, "S") Then
            Me.IsRateDefinitionRequired = True
        ElseIf IsXBTProduct AndAlso Not StringsEqual(ProductTypeCodeString, "EXHIBITION") Then
            MyBase.ReadOnly("MasterProductFlag") = True
            MyBase.ReadOnly("AvailableDate") = True 'Available date should not be changed on any subsystem
        End If

        'Set Direct Price update flag based on ZeroPriceFlag
        MyBase.ReadOnly("DirectPriceUpdateFlag") = MyBase.ZeroPriceFlag

        EnableDisableFundExclusiveFlags()
        EnableDisableRebateExclusiveFlags()
        ' Creating transactions can be edited only for ASSET, INKIND and STOCK product types.
        ' Every other type has the field locked.
        MyBase.ReadOnly("CreateTransactionFlag") = Not StringInArr(ProductTypeCodeString(), "ASSET", "INKIND", "STOCK")
        SetFieldsReadonly()
    End Sub

    Public Overrides Property SegmentRuleCode As CALNENIX.API.Core.ICode
        Get
            Return MyBase.SegmentRuleCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            If value.Code <> "" Then
            End If
            MyBase.SegmentRuleCode = value

            ' An empty rule code blanks the qualifiers and description. Otherwise they are derived
            ' from the parent product, the product code, and the rule code joined with the short
            ' name by " - ".
            If SegmentRuleCodeString() = "" Then
                'If no segment control code, do not populate segment control fields
                SegmentQualifier1 = ""
                SegmentQualifier2 = ""
                SegmentDescription = ""
            Else
                SegmentQualifier1 = ParentProduct
                SegmentQualifier2 = ProductCode
                SegmentDescription = String.Concat(SegmentRuleCode, " - ", ShortName)
            End If
        End Set
    End Property

    Public Overrides Property ProductStatusCode As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ProductStatusCode
        End Get
        Set(value As CALNENIX.API.Core.ICode)
            Dim ValueIsOkay As Boolean = True
            Dim CurrentValue As String = MyBase.ProductStatusCodeString()

            ' Discontinued ("D") is accepted only for INV products that have an inventoried
            ' inventory record, and accepting it turns backorders off. Every other code passes
            ' this check.
            If StringsEqual(value.Code, "D") Then
                ValueIsOkay = IsINVProduct AndAlso Not InventoryProduct Is Nothing AndAlso InventoryProduct.InventoriedFlag
                If ValueIsOkay Then
                    InventoryProduct.AllowBackordersFlag = False
                End If
            End If

            If Not ValueIsOkay Then
                ' The issue is raised only if it is not already listed, so repeated rejected sets
                ' do not add duplicates.
                If Not ValidationIssues.Contains(InvalidINVProductStatusIssue.GetKey(Me)) Then
                    InvalidINVProductStatusIssue.Assert(True, Me)
                End If
            End If

            If ValueIsOkay Then
                'New product? record as automatically set to active
                If IsNewObjectFlag() Then
                    If Not StringsEqual(value.Code, "A") Then
                        MyBase.ProductStatusCode.Code = "A"
                        ProductStatusDate = [Global].App.ServerDateTime.Date
                    End If
                Else
                    MyBase.ProductStatusCode = value
                    ProductStatusDate = [Global].App.ServerDateTime.Date
                End If
            Else
                ' A rejected value leaves the stored code unchanged. The change notification makes
                ' bound views re-read it and drop the rejected input.
                NotifyPropertyChanged("ProductStatusCode")
            End If

            'Turn off any existing validation issues once a status is accepted
            If ValueIsOkay Then InvalidINVProductStatusIssue.Assert(False, Me)
        End Set
    End Property

    Public Overrides Property AvailableDate As Date
        Get
            Return CDate(Getter("AvailableDate"))
        End Get
        Set(value As Date)
            Dim OrigAvailabletDate As Date
            Dim IsReadOnly As Boolean

            OrigAvailabletDate = MyBase.AvailableDate
            IsReadOnly = False
            ' Any earlier date issue is cleared before the new value is checked, and the value is
            ' stored first so that it can be rolled back to OrigAvailabletDate.
            AvailableDateIssue.Assert(False, Me, "")

            MyBase.AvailableDate = value

            'Do not allow change of available date if Orders exist
            If Not IsNewObjectFlag() Then
                ' Existing products with order lines keep their old date whatever the new value
                ' is.
                If IsRecordExist("ORDER_DETAIL", "PRODUCT_ID", CStr(ProductId), True) Then
                    AvailableDateIssue.Assert(True, Me, "Orders exist for the product. The Available Date cannot be changed.")
                    MyBase.AvailableDate = OrigAvailabletDate
                ElseIf OrigAvailabletDate > value Then
                    If Accounts.Count > 0 OrElse PricingList.Count > 0 OrElse RevenueDistributionMasters.Count > 0 Then
                        AvailableDateIssue.Assert(True, Me, "Accounts or Pricing exist. Please delete them and then set new Available Date.")
                        MyBase.AvailableDate = OrigAvailabletDate
                    End If
                End If
            End If

            'For new products, also sync account date and price effective date (1st child object of each)
            If IsNewObjectFlag() Then
                If Not Accounts Is Nothing Then
                    If Accounts.Count = 1 Then
                        ' For a new product, a single account is moved along with the product only
                        ' if its begin date was still the product's old date or no date had been
                        ' set yet, so a child date that was edited separately is kept.
                        If OrigAvailabletDate = Date.MinValue OrElse OrigAvailabletDate = Accounts(0).EffectiveBeginDate Then
                            Accounts(0).EffectiveBeginDate = value
                        End If
                    End If
                End If
                If Not RevenueDistributionMasters Is Nothing Then
                    If RevenueDistributionMasters.Count = 1 Then
                        If OrigAvailabletDate = Date.MinValue OrElse OrigAvailabletDate = RevenueDistributionMasters(0).EffectiveBeginDate Then
                            RevenueDistributionMasters(0).EffectiveBeginDate = value
                        End If
                    End If
                End If
            End If

            'Ensure that available / preorder available dates are the same
            If IsINVProduct AndAlso Not InventoryProduct Is Nothing Then
                ' A preorder date that falls before the new available date is pulled up to it. The
                ' field's read-only state is lifted briefly and then restored, so the write works
                ' even on a locked field.
                If InventoryProduct.PreorderAvailableDate <> Date.MinValue AndAlso InventoryProduct.PreorderAvailableDate < MyBase.AvailableDate Then
                    IsReadOnly = InventoryProduct.ReadOnly("PreorderAvailableDate")
                    InventoryProduct.ReadOnly("PreorderAvailableDate") = False
                    InventoryProduct.PreorderAvailableDate = value
                    InventoryProduct.ReadOnly("PreorderAvailableDate") = IsReadOnly
                End If
            End If
        End Set
    End Property

    Public Overrides Property ExpirationDate As Date
        Get
            Return MyBase.ExpirationDate
        End Get
        Set(value As Date)
            MyBase.ExpirationDate = value
            ' Keeps the web control's e-commerce end date equal to the product expiration date.
            If Not MyBase.WebControl Is Nothing Then MyBase.WebControl.EcommerceEndDate = MyBase.ExpirationDate
        End Set
    End Property

    Public Overrides Property PricingMethodCode As ICode
        Get
            Return CType(Me.Getter("PricingMethodCode"), ICode)
        End Get
        Set(value As ICode)
            ' Empty codes are ignored. Only PCK products and standing (type S) INV products accept
            ' a pricing method, and accepting one also marks a rate definition as required. Other
            ' products ignore the value.
            If value.Code.Length > 0 Then
                If SubsystemString = "PCK" OrElse (SubsystemString = "INV" AndAlso ProductTypeCodeString = "S") Then
                    Me.Setter("PricingMethodCode", value)
                    Me.IsRateDefinitionRequired = True
                End If
            End If
        End Set
    End Property

    Public Overrides Property IsRateDefinitionRequired As Boolean
        Get
            Return _IsRateDefinitionRequired
        End Get
        Set(value As Boolean)
            _IsRateDefinitionRequired = value
        End Set
    End Property

    Public Overrides ReadOnly Property IsComponentOnlyStandingProduct As Boolean
        Get
            ' True only for standing (type S) INV products whose pricing method is COMP.
            Return (IsINVProduct AndAlso StringsEqual(ProductTypeCodeString, "S") AndAlso StringsEqual(PricingMethodCodeString, "COMP"))
        End Get
    End Property

    Public Overrides ReadOnly Property LinkedCoupons As CALNENIX.API.OrderInfo.IOrderCouponViewList
        Get
            ' Built once and kept for the object's lifetime, because OnFillComplete does not clear
            ' this cache.
            If _LinkedCoupons Is Nothing Then
                Dim CouponList As CALNENIX.API.OrderInfo.IOrderCouponViewList
                Dim Filter As System.Text.StringBuilder = New System.Text.StringBuilder

                CouponList = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderCouponViewList"), CALNENIX.API.OrderInfo.IOrderCouponViewList)

                Filter = New System.Text.StringBuilder
                With Filter
                    ' Selects coupon view rows whose coupon code appears on at least one order
                    ' line for this product id.
                    .Append(" Select * from CPN_ORD_COUPON_VW  OC (NOLOCK) ")
                    .Append(" Where Exists ")
                    .Append(" (Select COUPON_CODE from ORDER_DETAIL OD (nolock) ")
                    .Append("  where PRODUCT_ID =   ")
                    .Append(CStr(ProductId))
                    .Append(" and OC.COUPON_CODE = OD.COUPON_CODE) ")
                End With

                With CouponList
                    .Filter.Add(New FilterItem(Filter.ToString))

                    'Fill the list
                    .Fill(True)
                End With


                _LinkedCoupons = CouponList
            End If
            Return _LinkedCoupons
        End Get
    End Property

    Public Overrides ReadOnly Property QualifiedDiscounts As CALNENIX.API.Core.IDiscounts
        Get
            If _QualifiedDiscounts Is Nothing Then
                ' Created once from the order master and then reused on every later read.
                _QualifiedDiscounts = New CALNENIX.API.Base.OrderInfo.QualifiedDiscounts(Me.GetOrderMaster)
            End If
            Return _QualifiedDiscounts
        End Get
    End Property

    Public Overrides ReadOnly Property SubProducts As CALNENIX.API.ProductInfo.IProducts
        Get
            ' Sibling products share this product's parent and exclude the product itself. For MBR
            ' and ADV products, master products are also left out.
            If _SubProducts Is Nothing Then
                Dim prodSubs As CALNENIX.API.ProductInfo.IProducts
                prodSubs = CType(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
                prodSubs.Filter.Add("ParentProduct", ParentProduct)
                prodSubs.Filter.Add("ProductCode", QueryOperatorEnum.NotEqual, ProductCode)
                If StringInArr(SubsystemString(), "MBR", "ADV") Then
                    prodSubs.Filter.Add("MasterProductFlag", "N")
                End If
                prodSubs.Fill()

                _SubProducts = prodSubs
            End If
            Return _SubProducts
        End Get
    End Property

    Public Overrides ReadOnly Property IsMTGProduct As Boolean
        Get
            ' Each Is<subsystem>Product check below requires the matching subsystem code, and it
            ' is false for package and umbrella products even when that code matches.
            Return (StringsEqual(SubsystemString, "MTG") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsFACProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "FAC") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsCRTProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "CRT") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsTRNProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "TRN") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property


    Public Overrides ReadOnly Property IsParentProduct As Boolean
        Get
            ' A product counts as a parent when its parent product code is its own code.
            Return StringsEqual(ParentProduct, ProductCode)
        End Get
    End Property


    Public Overrides Property ProductClassCode() As CALNENIX.API.Core.ICode
        Get
            Return MyBase.ProductClassCode
        End Get
        Set(ByVal value As CALNENIX.API.Core.ICode)
            MyBase.ProductClassCode = value

            ' An exhibition class change is copied to the sub-products. A standing (type S)
            ' meeting product in the SOCIAL_EVENT class is set to allow session conflicts.
            If IsXBTProduct AndAlso StringsEqual(MyBase.ProductTypeCodeString, "EXHIBITION") Then
                ReplicateToSubProduct("ProductClassCode")
            End If
            If IsMTGProduct AndAlso Not MeetingProduct Is Nothing AndAlso StringsEqual(MyBase.ProductTypeCodeString, "S") AndAlso StringsEqual(MyBase.ProductClassCodeString, "SOCIAL_EVENT") Then
                MeetingProduct.AllowSessionConflictFlag = True
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property IsXBTProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "XBT") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsSubscriptionProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "SUB") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsMISCProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "MISC") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsMBRProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "MBR") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsMBROnlineAvailable As Boolean
        Get
            ' MBR products in the ONLINE_ACCESS class.
            Return (IsMBRProduct AndAlso StringsEqual(ProductClassCodeString(), "ONLINE_ACCESS"))
        End Get
    End Property

    Public Overrides ReadOnly Property IsINVProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "INV") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property CanCreatePrintVersion As Boolean
        Get
            ' Recomputed on every read. Creating a print version needs a master subscription
            ' parent that has a digital edition and no print edition.
            _CanCreatePrintVersion = False

            If IsSubscriptionProduct AndAlso
               MasterProductFlag AndAlso
               ParentProduct = ProductCode AndAlso
               Not SubscriptionProduct Is Nothing AndAlso
               SubscriptionProduct.DigitalEditionFlag AndAlso
               Not SubscriptionProduct.PrintEditionFlag Then _CanCreatePrintVersion = True

            Return _CanCreatePrintVersion
        End Get
    End Property

    Public Overrides ReadOnly Property CanCreateDigitalVersion As Boolean
        Get
            ' The digital case mirrors the print case but does not require the master flag: it
            ' needs a subscription parent with a print edition and no digital edition.
            _CanCreateDigitalVersion = False

            If IsSubscriptionProduct AndAlso
               ParentProduct = ProductCode AndAlso
               Not SubscriptionProduct Is Nothing AndAlso
               SubscriptionProduct.PrintEditionFlag AndAlso
               Not SubscriptionProduct.DigitalEditionFlag Then _CanCreateDigitalVersion = True

            Return _CanCreateDigitalVersion
        End Get
    End Property

    Public Overrides ReadOnly Property BadgeProducts As CALNENIX.API.ProductInfo.IProducts
        Get
            ' The fetched flag stops a second query even when the result is empty. Products that
            ' are neither XBT nor MTG never query and always get Nothing.
            If _BadgeProducts Is Nothing AndAlso Not _IsBadgeProductsFetched Then
                If IsXBTProduct OrElse IsMTGProduct Then
                    Dim badgeProds As CALNENIX.API.ProductInfo.IProducts
                    Dim prodType As String = ""

                    badgeProds = CType(GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
                    ' Badge siblings are typed BADGES for XBT and BADGE for MTG, and they must be
                    ' in the same subsystem as this product.
                    If IsXBTProduct() Then
                        prodType = "BADGES"
                    Else
                        prodType = "BADGE"
                    End If


                    badgeProds.Filter.Add("ParentProduct", ParentProduct())
                    badgeProds.Filter.Add("ProductCode", QueryOperatorEnum.NotEqual, ProductCode)
                    badgeProds.Filter.Add("ProductTypeCode", prodType)
                    badgeProds.Filter.Add("Subsystem", SubsystemString)


                    badgeProds.Fill()

                    _BadgeProducts = badgeProds
                    _IsBadgeProductsFetched = True
                End If
            End If

            Return _BadgeProducts
        End Get
    End Property

    Public Overrides ReadOnly Property FoodServiceProducts As CALNENIX.API.ProductInfo.IProducts
        Get
            ' Non-FAC products get Nothing. For FAC products the list is queried once and cached.
            If _FoodServiceProducts Is Nothing AndAlso IsFACProduct Then
                Dim crnt As Date
                Dim filter As System.Text.StringBuilder = New System.Text.StringBuilder

                ' The reference day is the date of the financial batch for the current
                ' organization and unit if one exists, and the server date otherwise.
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    crnt = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date
                Else
                    crnt = [Global].App.ServerDateTime.Date
                End If

                _FoodServiceProducts = CType(Me.GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)

                With filter
                    ' Single quotes in the codes are doubled so that the values stay inside their
                    ' SQL literals.
                    .Append("ORG_ID = '" & Replace(OrganizationId, "'", "''") & "' AND ")
                    .Append("ORG_UNIT_ID = '" & Replace(OrganizationUnitId, "'", "''") & "' AND ")
                    .Append("PARENT_PRODUCT = '" & Replace(ParentProduct, "'", "''") & "' AND ")
                    .Append("PRODUCT_CODE <> '" & Replace(ProductCode, "'", "''") & "' AND ")
                    ' Only valid, active FOODSERVICE siblings in FAC that are already available on
                    ' the reference day and not yet expired (no expiration date counts as
                    ' open-ended) are included.
                    .Append("PRODUCT_TYPE_CODE = 'FOODSERVICE' AND ")
                    .Append("SUBSYSTEM = 'FAC' AND ")
                    .Append("VALID_FLAG = 'Y' AND ")
                    .Append("PRODUCT_STATUS_CODE = 'A' AND ")
                    .Append(String.Concat("AVAILABLE_DATE <= '", crnt, "' AND "))
                    .Append("(EXPIRATION_DATE is NULL  OR ")
                    .Append(String.Concat("EXPIRATION_DATE >= '", crnt, "')"))
                End With

                _FoodServiceProducts.Filter.Add(New FilterItem(filter.ToString))

                'Fill the list
                _FoodServiceProducts.Fill(True)
            End If
            Return _FoodServiceProducts
        End Get
    End Property

    Public Overrides ReadOnly Property OptionProducts As CALNENIX.API.ProductInfo.IProducts
        Get
            ' Uses the same filter as FoodServiceProducts, but selects FEES products, and caches
            ' the result in its own field.
            If _FoodOptionProducts Is Nothing AndAlso IsFACProduct Then
                Dim crnt As Date
                Dim filter As System.Text.StringBuilder = New System.Text.StringBuilder

                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    crnt = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date
                Else
                    crnt = [Global].App.ServerDateTime.Date
                End If

                _FoodOptionProducts = CType(Me.GetCollectionReadOnly(NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)

                With filter
                    .Append("ORG_ID = '" & Replace(OrganizationId, "'", "''") & "' AND ")
                    .Append("ORG_UNIT_ID = '" & Replace(OrganizationUnitId, "'", "''") & "' AND ")
                    .Append("PARENT_PRODUCT = '" & Replace(ParentProduct, "'", "''") & "' AND ")
                    .Append("PRODUCT_CODE <> '" & Replace(ProductCode, "'", "''") & "' AND ")
                    .Append("PRODUCT_TYPE_CODE = 'FEES' AND ")
                    .Append("SUBSYSTEM = 'FAC' AND ")
                    .Append("VALID_FLAG = 'Y' AND ")
                    .Append("PRODUCT_STATUS_CODE = 'A' AND ")
                    .Append(String.Concat("AVAILABLE_DATE <= '", crnt, "' AND "))
                    .Append("(EXPIRATION_DATE is NULL  OR ")
                    .Append(String.Concat("EXPIRATION_DATE >= '", crnt, "')"))
                End With

                _FoodOptionProducts.Filter.Add(New FilterItem(filter.ToString))

                'Fill the list
                _FoodOptionProducts.Fill(True)
            End If
            Return _FoodOptionProducts
        End Get
    End Property

#Region "Web Control"
    Public Overrides Function AddWebControl() As Boolean
        Dim success As Boolean = False

        ' A web control is added only when none exists. A new one takes the product expiration
        ' date as its e-commerce end date, matching the ExpirationDate setter.
        If WebControl Is Nothing Then
            Dim control As IProductWebControl = MyBase.WebControl
            If control Is Nothing Then
                CType(Children("WebControl"), IProductWebControls).AddNew()
                If Not MyBase.WebControl Is Nothing Then MyBase.WebControl.EcommerceEndDate = ExpirationDate
                ' Returns False when a web control already existed.
                success = True
            End If
        End If
        Return success
    End Function
#End Region
#Region "ProductSEO"
    Public Overrides Function AddProductSEO() As Boolean

        Dim success As Boolean = False

        If ProductSEO Is Nothing Then
            Dim control As IProductSEO = MyBase.ProductSEO
            If control Is Nothing Then
                CType(Children("ProductSEO"), IProductSEOList).AddNew()
                ' Success here means the SEO child can actually be seen after AddNew, not just
                ' that AddNew was called.
                If Not MyBase.ProductSEO Is Nothing Then success = True
            End If
        End If
        Return success
    End Function
#End Region

#Region "Mobile Control"
    Public Overrides Function AddMobileControl() As Boolean
        Dim success As Boolean = False

        If MobileControl Is Nothing Then
            Dim control As IProductMobileControl = MyBase.MobileControl
            If control Is Nothing Then
                CType(Children("MobileControl"), IProductMobileControls).AddNew()
                ' Returns True right after AddNew, without checking the new child.
                success = True
            End If
        End If
        Return success
    End Function
#End Region

    Public Overrides Function AddEducation() As Boolean
        Dim success As Boolean = False

        ' Adds an education child only when none exists, and reports True after AddNew.
        If Education Is Nothing Then
            Dim currentEducation As IProductEducation = MyBase.Education
            If currentEducation Is Nothing Then
                CType(Children("Education"), IProductEducationList).AddNew()
                success = True
            End If
        End If
        Return success
    End Function

    Public Overrides Function DeleteEducation() As Boolean
        Dim success As Boolean = False
        ' Removes the current education record from the children list. Returns False when there is
        ' nothing to remove.
        If MyBase.Education IsNot Nothing Then
            CType(Children("Education"), IProductEducationList).Remove(MyBase.Education)
            success = True
        End If
        Return success
    End Function

    Public Overrides ReadOnly Property EducationExamDetails As CALNENIX.API.TranscriptInfo.ITranscriptExamDetails
        Get
            ' Returns the exam details of the education record when the whole chain is present.
            ' Otherwise it returns a separate TranscriptExamDetails collection from GetCollection
            ' that is not linked to the education record.
            If (Not Education Is Nothing) AndAlso (Not Education.Exam Is Nothing) AndAlso
                (Not Education.Exam.Details Is Nothing) Then
                Return Education.Exam.Details 'return exam details from Education object
            Else
                Return CType(GetCollection(NamespaceEnum.TranscriptInfo, "TranscriptExamDetails"), CALNENIX.API.TranscriptInfo.ITranscriptExamDetails)
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property ProductDescriptionTextList As CALNENIX.API.ProductInfo.IProductTextList
        Get
            If _LocalTextListProductDescription Is Nothing Then
                ' Each text list property calls GetTextList with its own text-type key and then
                ' returns the backing field, so GetTextList is expected to set that field.
                GetTextList("PRODUCT_DESCR")
            End If
            Return _LocalTextListProductDescription
        End Get
    End Property

    Public Overrides ReadOnly Property RelatedTextList As CALNENIX.API.ProductInfo.IProductTextList
        Get
            If _LocalTextListRelated Is Nothing Then
                GetTextList("RELATED_PROD")
            End If
            Return _LocalTextListRelated
        End Get
    End Property


    Public Overrides ReadOnly Property WebLongTextList As IProductTextList
        Get
            If _LocalTextListLong Is Nothing Then
                GetTextList("WEB_LONG")
            End If
            Return _LocalTextListLong
        End Get
    End Property

    Public Overrides ReadOnly Property WebShortTextList As IProductTextList
        Get
            If _LocalTextListShort Is Nothing Then
                GetTextList("WEB_SHORT")
            End If
            Return _LocalTextListShort
        End Get
    End Property

    Public Overrides ReadOnly Property WebThankYouTextList As IProductTextList
        Get
            If _LocalThankYouTextList Is Nothing Then
                GetTextList("FND_THANK_YOU")
            End If
            Return _LocalThankYouTextList
        End Get
    End Property

    Public Overrides Property IsProductFileDeleteRequired As Boolean
        Get
            Return _IsProductFileDeleteRequired
        End Get
        Set(value As Boolean)
            _IsProductFileDeleteRequired = value
        End Set
    End Property

    Public Overrides ReadOnly Property RevDistributionsForDate As CALNENIX.API.ProductInfo.IProductRevenueDistributions
        Get
            ' pDate starts as DBNull so that the first live distribution is always taken.
            Dim pDate As Object = DBNull.Value
            Dim list As CALNENIX.API.ProductInfo.IProductRevenueDistributions

            list = CType(GetCollection(NamespaceEnum.ProductInfo, "ProductRevenueDistributions"), CALNENIX.API.ProductInfo.IProductRevenueDistributions)

            'Sort the list
            RevenueDistributions.Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Ascending)

            'Only add 1 per date
            For Each rd As CALNENIX.API.ProductInfo.IProductRevenueDistribution In RevenueDistributions
                With rd
                    If rd.ObjectState <> BusinessObjectState.Deleted Then
                        ' Keeps the first live distribution for each distinct begin date. Example:
                        ' begin dates D1, D1, D3 give two entries (D1, D3). A new list is built on
                        ' every read.
                        If IsDBNull(pDate) OrElse Not ColumnEqual(pDate, .EffectiveBeginDate) Then
                            pDate = rd.EffectiveBeginDate
                            list.Add(rd)
                        End If
                    End If
                End With
            Next
            list.Sort("EffectiveBeginDate", System.ComponentModel.ListSortDirection.Ascending)

            'Return the list
            Return list
        End Get
    End Property

    Public Overrides ReadOnly Property MeetingStartDate As Date
        Get
            ' Non-meeting products, and products without a meeting record, return Nothing, which
            ' is Date.MinValue.
            If IsMTGProduct AndAlso Not MeetingProduct Is Nothing Then
                Return MeetingProduct.StartDate
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Compares two values that may be DBNull: two DBNulls are equal, a single DBNull is unequal,
    ''' and anything else uses Equals.
    ''' </summary>
    Private Function ColumnEqual(A As Object, B As Object) As Boolean
        If IsDBNull(A) AndAlso IsDBNull(B) Then
            Return True ' Both are DBNull.Value.
        End If
        If IsDBNull(A) OrElse IsDBNull(B) Then
            Return False ' Only one is DBNull.Value.
        End If
        Return A.Equals(B)
    End Function

    Public Overrides ReadOnly Property IsFNDProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "FND") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

    Public Overrides ReadOnly Property IsADVProduct As Boolean
        Get
            Return (StringsEqual(SubsystemString, "ADV") AndAlso Not (IsPackageProduct() Or IsUmbrellaProduct()))
        End Get
    End Property

#End Region

End Class
End Namespace
