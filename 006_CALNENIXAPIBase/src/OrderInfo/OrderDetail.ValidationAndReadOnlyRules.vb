' Adds the business rules of an order line: which price and discount fields stay editable, whether
' the chosen product may be ordered, line-level validation, payment schedule amounts and
' parent-line lookup. IsProductValid runs its checks in a fixed order. Most checks are skipped
' once isValid is false, and each failure records an InvalidProductForOrderIssue of a specific
' type. It compares the product's availability window against the date from GetOrderDate. Validate
' first resets and re-asserts its own issues, then delegates to the base class only for a line
' that is not dirty, then maintains payment schedules, grace date, digital files and coupon
' checks. The cached fields _SubstitutePoductList and _ParentDetail, and the
' _UnPaidScheduleDeleted flag that Validate clears, are kept across calls.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail
#Region " Class Level Declarations "
#End Region

#Region " Read Only Rules "
    ''' <summary>
    ''' Unit price defaults to read-only. It becomes editable only when the product allows direct
    ''' price updates, the line has no invoice number, and the status is A or P, or W on an MTG
    ''' line, or B on an INV line. For example, an uninvoiced MTG line in status W returns False,
    ''' while the same line in status B stays read-only.
    ''' </summary>
    Public Overrides ReadOnly Property IsUnitPriceReadOnly As Boolean
        Get
            Dim rtnVal As Boolean = True
            If Product IsNot Nothing AndAlso Product.DirectPriceUpdateFlag AndAlso InvoiceNumber.Length = 0 Then
                If Utilities.StringInArr(LineStatusCodeString, New String() {"A", "P"}) _
                    OrElse (Subsystem = "MTG" AndAlso Utilities.StringsEqual(LineStatusCodeString, "W")) _
                    OrElse (Subsystem = "INV" AndAlso Utilities.StringsEqual(LineStatusCodeString, "B")) Then
                    rtnVal = False
                End If
            End If
            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Editable only when the discount list allows manual override and the line status is A, P, B
    ''' or W. Unlike the unit price, there is no subsystem or invoice condition.
    ''' </summary>
    Public Overrides ReadOnly Property IsUnitDiscountReadOnly As Boolean
        Get
            Dim rtnVal As Boolean = True
            If ProductDiscountList IsNot Nothing AndAlso ProductDiscountList.ManualOverrideFlag Then
                If Utilities.StringInArr(LineStatusCodeString, New String() {"A", "P", "B", "W"}) Then
                    rtnVal = False
                End If
            End If
            Return rtnVal
        End Get
    End Property

    ''' <summary>
    ''' Agency discount is editable only with the manual agency discount flag and status A, P or B.
    ''' Status W keeps it read-only, unlike the unit discount.
    ''' </summary>
    Public Overrides ReadOnly Property IsAgencyUnitDiscountReadOnly As Boolean
        Get
            Dim rtnVal As Boolean = True
            If ManualAgencyDiscountFlag Then
                If Utilities.StringsEqual(LineStatusCodeString, "A") _
                    OrElse Utilities.StringsEqual(LineStatusCodeString, "P") _
                    OrElse Utilities.StringsEqual(LineStatusCodeString, "B") Then
                    rtnVal = False
                End If
            End If
            Return rtnVal
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Built lazily on first read. The empty ArrayList is immediately replaced by the result of
    ''' GetSubstitutePoductList, so a Nothing result makes the next read call it again.
    ''' </summary>
    Public Overrides ReadOnly Property SubstitutePoductList As ArrayList
        Get
            If _SubstitutePoductList Is Nothing Then
                _SubstitutePoductList = New ArrayList()
                _SubstitutePoductList = GetSubstitutePoductList()
            End If
            Return _SubstitutePoductList
        End Get
    End Property

#Region " Product Validation "
    ''' <summary>
    ''' Starts as valid and clears isValid at the first failing check. On a full success path, any
    ''' issue left from an earlier run is removed at the end. The early returns for a missing
    ''' product, a type-P product and zero-price or standing-order lines skip that final removal.
    ''' </summary>
    Public Overrides ReadOnly Property IsProductValid As Boolean
        Get
            Dim isValid As Boolean = True
            ' The key is computed once so the advertising contract branch and the final cleanup
            ' refer to the same entry in ValidationIssues.
            Dim issueKey As String = InvalidProductForOrderIssue.GetKey(Me)

            ' Resolves the product from its code and parent when no ProductId has been set yet.
            If ProductCode.Length > 0 AndAlso ParentProduct.Length > 0 AndAlso ProductId = 0 Then
                GetProduct(ProductCode, ParentProduct)
            End If

            ' Every later check reads Product fields, so a missing product ends validation here.
            If Product Is Nothing Then
                InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.InvalidProduct)
                isValid = False
                Return isValid
            End If

            ' Package and zero-price products do not trigger the bulk prefetch of product child
            ' collections.
            If Not Product.IsPackageProduct AndAlso Not Product.ZeroPriceFlag Then
                PrefetchChildCollections()
            End If

            If isValid AndAlso Not Product.ValidFlag Then
                InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductNotValid)
                isValid = False
            End If

            If isValid Then
                ' Only IP and PK line types require the product to be available to orders.
                If Utilities.StringsEqual(LineTypeCodeString, "IP") OrElse Utilities.StringsEqual(LineTypeCodeString, "PK") Then
                    If Not Product.AvailableToOrdersFlag Then
                        InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.NotAvailableToOrders)
                        isValid = False
                    End If
                End If
            End If

            ' A non-active product that passed earlier checks fails as not active on IC lines, or
            ' as cancelled when its status is C. Any other non-active status, such as D, passes
            ' this step without the date window check.
            If isValid AndAlso Not Utilities.StringsEqual(Product.ProductStatusCodeString, "A") Then
                If Utilities.StringsEqual(LineTypeCodeString, "IC") Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductNotActive)
                    isValid = False
                ElseIf Utilities.StringsEqual(Product.ProductStatusCodeString, "C") Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductCancelled)
                    isValid = False
                End If
            Else
                ' Reached when an earlier check already failed or the product is active. A failed
                ' line gets an extra status-specific issue: cancelled for C, inventory not
                ' available for a D product of a non-P type in INV whose inventory check fails,
                ' otherwise discontinued for D.
                If Not isValid AndAlso Utilities.StringsEqual(Product.ProductStatusCodeString, "C") Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductCancelled)
                ElseIf Not isValid AndAlso Utilities.StringsEqual(Product.ProductStatusCodeString, "D") AndAlso Utilities.StringsEqual(Product.SubsystemString, "INV") AndAlso Not Utilities.StringsEqual(Product.ProductTypeCodeString, "P") AndAlso Not CheckForProductValidity("Inventory") Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.InventoryNotAvailable)
                ElseIf Not isValid AndAlso Utilities.StringsEqual(Product.ProductStatusCodeString, "D") Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductDiscontinued)
                End If

                ' Only active products that are still valid get the order-date window check.
                If isValid Then
                    ' A Date.MinValue expiration is treated as open-ended, so only AvailableDate
                    ' can reject such a product.
                    If GetOrderDate() < Product.AvailableDate OrElse (GetOrderDate() > Product.ExpirationDate AndAlso CDate(CStr(Product.ExpirationDate)) <> Date.MinValue) Then
                        InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.ProductNotAvailableOnOrderDate)
                        isValid = False
                    End If
                End If
            End If

            ' Type-P products return True here and skip the currency lock, default rate, subsystem
            ' and master-product checks.
            If isValid AndAlso Utilities.StringsEqual(Product.ProductTypeCodeString, "P") Then
                Return True
            End If

            ' When both conditions hold, a received payment takes precedence over the order's
            ' plain currency lock.
            If isValid AndAlso IsLockingProduct Then
                If Me.OrderMaster.IsPaymentReceived Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.PaymentReceivedCurrencyLocked)
                    isValid = False
                ElseIf Me.OrderMaster.IsOrderCurrencyLocked Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.OrderCurrencyLocked)
                    isValid = False
                End If
            End If

            ' Runs even when isValid is already false. These lines skip the default-rate and
            ' subsystem checks, and a top-level line must be a master product.
            If IsStandingOrderProductWithComponentPricing() OrElse Product.ZeroPriceFlag Then
                If LineLevel = 1 AndAlso Not Product.MasterProductFlag Then
                    InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.NotMasterProduct)
                    Return False
                End If
                Return isValid
            End If

            ' The line is rejected when the DefaultRate validity check returns False.
            If isValid AndAlso Not CheckForProductValidity("DefaultRate") Then
                InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.NoDefaultRate)
                isValid = False
            End If

            Select Case Product.SubsystemString
                Case "ADV"
                    If isValid AndAlso Product.AdvertisingProduct.RequiresContractFlag Then
                        ' The issue is added, but only the user's response decides the result:
                        ' Cancel invalidates the line, any other response keeps it valid, and the
                        ' answered issue is removed. Without a response the issue stays and
                        ' isValid remains True.
                        If Me.OrderMaster.AdvertisingContractId = 0 OrElse Me.OrderMaster.AdvertisingContract Is Nothing Then
                            InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.AdvertisingContractRequired)
                            If Me.ValidationIssues(issueKey).Responded Then
                                If Me.ValidationIssues(issueKey).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.Cancel Then
                                    isValid = False
                                End If
                                Me.ValidationIssues.Remove(issueKey)
                            End If
                        End If
                        If isValid AndAlso Not IsAdvertisingMediaValid() Then
                            InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.InvalidAdvertisingMedia)
                            isValid = False
                        End If
                    End If
                    ' Applies even when no contract is required. A product is sold out when a
                    ' positive sale limit has zero remaining, except for ISSUE_BASED media.
                    If isValid AndAlso Product.AdvertisingProduct.RestrictedSaleQuantity > 0 AndAlso Product.AdvertisingProduct.RestrictedRemainingForSaleQuantity = 0 AndAlso Not Utilities.StringsEqual(Product.AdvertisingMediaInfo.MediaTypeCodeString, "ISSUE_BASED") Then
                        InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.RestrictedSaleQuantityReached)
                        isValid = False
                    End If
                Case "CRT"
                    If isValid AndAlso Product.Certification Is Nothing Then
                        InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.CertificationNotDefined)
                        isValid = False
                    End If
                    ' A failed certification existence check invalidates the line without adding
                    ' an issue here.
                    If isValid AndAlso Not IsCertificationExists Then
                        isValid = False
                    End If
                Case "XBT"
                    ' Uses the line's own product type code, not the product's. With booth
                    ' inventory enforced, at least one booth must be defined and one must be
                    ' available.
                    If isValid AndAlso Utilities.StringsEqual(ProductTypeCodeString, "EXHIBITION") AndAlso Product.ExhibitionProduct.EnforceInventoryFlag Then
                        If Product.ExhibhitionBooths.Count = 0 Then
                            InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.NoBoothsDefined)
                            isValid = False
                        End If
                        If isValid AndAlso Not IsBoothAvailable Then
                            InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.NoBoothAvailable)
                            isValid = False
                        End If
                    End If
                    ' A badge line must hang under a parent line, found through RelatedLineNumber,
                    ' whose type is BOOTH.
                    If isValid AndAlso Utilities.StringsEqual(ProductTypeCodeString, "BADGES") Then
                        If ParentDetail Is Nothing OrElse Not Utilities.StringsEqual(ParentDetail.ProductTypeCodeString, "BOOTH") Then
                            InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.InvalidProduct)
                            isValid = False
                        End If
                    End If
                Case "FAC"
            End Select

            ' Only top-level lines (LineLevel 1) must be master products.
            If isValid AndAlso LineLevel = 1 AndAlso Not Product.MasterProductFlag Then
                InvalidProductForOrderIssue.Add(Me, InvalidProductIssueType.NotMasterProduct)
                isValid = False
            End If

            ' A successful run drops any issue stored under this line's key, so stale messages
            ' disappear.
            If isValid AndAlso Me.ValidationIssues.Contains(issueKey) Then
                Me.ValidationIssues.Remove(issueKey)
            End If

            Return isValid
        End Get
    End Property

    ''' <summary>
    ''' The order master's date is only the initial value and is always replaced. A non-transfer
    ''' line uses the current org unit's batch date when a batch exists, unless it is an ECOMMERCE
    ''' batch not dated today. For example, an ECOMMERCE batch dated yesterday yields today's server
    ''' date.
    ''' </summary>
    Private Function GetOrderDate() As Date
        Dim orderDate As Date = Me.OrderMaster.OrderDate

        ' A line counts as a transfer only when both the source order and its line number are set.
        If TransferFromOrder = "" OrElse TransferFromOrderLineNumber = 0 Then
            Dim useBatchDate As Boolean = [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso Not (Utilities.StringsEqual([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode, "ECOMMERCE") AndAlso [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate.Date <> [Global].App.ServerDateTime.Date)
            If Not useBatchDate Then
                orderDate = [Global].App.ServerDateTime.Date
            Else
                orderDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
            End If
        Else
            orderDate = GetTransferOrderDate()
        End If

        Return orderDate
    End Function

    ''' <summary>
    ''' A transfer line takes the batch date only from an ADJUSTMENT batch, compared
    ''' case-insensitively. Otherwise it uses the server date.
    ''' </summary>
    Private Function GetTransferOrderDate() As Date
        Dim orderDate As Date = [Global].App.ServerDateTime.Date
        If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
            orderDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate
        End If
        Return orderDate
    End Function

    ''' <summary>
    ''' Locking means the product has a non-empty currency lock code that differs from the order's
    ''' locked currency. An empty lock code never locks. Product must not be Nothing.
    ''' </summary>
    Private ReadOnly Property IsLockingProduct As Boolean
        Get
            If Product.CurrencyLockCodeString.Length > 0 AndAlso Not Utilities.StringsEqual(Product.CurrencyLockCodeString, Me.OrderMaster.LockedCurrency) Then
                Return True
            End If
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True only for a members-only product whose order rate structure is found and has neither the
    ''' member-price flag nor the purchase-member-products flag.
    ''' </summary>
    Private Function IsStructureForMembersOnly() As Boolean
        Dim membersOnly As Boolean
        If Product.MembersOnlyFlag Then
            Dim rateStructure As CALNENIX.API.ProductInfo.IRateStructure = CachedApplicationData.ApplicationDataCache.RateStructure(OrganizationId, OrganizationUnitId, Me.OrderMaster.RateStructureString)
            If rateStructure IsNot Nothing AndAlso Not rateStructure.MemberPriceFlag AndAlso Not rateStructure.CanPurchaseMemberProductsFlag Then
                membersOnly = True
            End If
        End If
        Return membersOnly
    End Function

    ''' <summary>
    ''' Two conditions must hold: some revenue distribution master covers ProposedDate (a MinValue
    ''' end date means no end), and a pricing record exists whose begin and end dates enclose it.
    ''' For example, a pricing record that begins after ProposedDate yields False even when a master
    ''' matches.
    ''' </summary>
    Public Overrides Function IsPriceAndRevenueDistributionAvailable(ByVal ProposedDate As Date) As Boolean
        Dim rtnVal As Boolean
        Dim pricing As CALNENIX.API.ProductInfo.IProductPricing
        Dim distributionMasters As CALNENIX.API.ProductInfo.IProductRevenueDistributionMasters = Nothing
        pricing = Nothing
        rtnVal = False

        distributionMasters = Product.RevenueDistributionMasters
        For Each distributionMaster As CALNENIX.API.ProductInfo.IProductRevenueDistributionMaster In distributionMasters
            If ProposedDate >= distributionMaster.EffectiveBeginDate AndAlso (ProposedDate <= distributionMaster.EffectiveEndDate OrElse distributionMaster.EffectiveEndDate = Date.MinValue) Then
                rtnVal = True
                Exit For
            End If
        Next

        If rtnVal Then
            pricing = GetPricingRecord()
            ' A missing pricing record, or a MinValue PriceEndDate, is handled inside this
            ' expression: the former fails and the latter means no end.
            rtnVal = Not (pricing Is Nothing OrElse pricing.PriceBeginDate > ProposedDate OrElse (pricing.PriceEndDate <> Date.MinValue AndAlso pricing.PriceEndDate < ProposedDate))
        End If

        Return rtnVal
    End Function

    ''' <summary>
    ''' Sets prefetch flags on the order's detail collection for the common product child lists,
    ''' plus subsystem-specific ones. It then calls PrefetchData filtered on this line's ProductId.
    ''' MTG and CRT add nothing beyond the common lists.
    ''' </summary>
    Private Sub PrefetchChildCollections()
        Me.OrderMaster.Details.FillControl("Product.RateCodes").PreFetch = True
        Me.OrderMaster.Details.FillControl("Product.PricingList").PreFetch = True
        Me.OrderMaster.Details.FillControl("Product.Accounts").PreFetch = True
        Me.OrderMaster.Details.FillControl("Product.RevenueDistributionMasters").PreFetch = True
        Me.OrderMaster.Details.FillControl("Product.Relations").PreFetch = True
        Me.OrderMaster.Details.FillControl("Product.Education").PreFetch = True
        Product.ListPrefetched("Education")
        Product.ListPrefetched("Relations")

        Dim filter As CALNENIX.API.Core.Filter
        Select Case Product.SubsystemString
            Case "MTG"
            Case "MBR"
                Me.OrderMaster.Details.FillControl("Product.MembershipProduct").PreFetch = True
            Case "SUB"
                Me.OrderMaster.Details.FillControl("Product.SubscriptionProduct").PreFetch = True
                Me.OrderMaster.Details.FillControl("Product.SubscriptionProduct.Issues").PreFetch = True
            Case "INV"
                Me.OrderMaster.Details.FillControl("Product.Shippings").PreFetch = True
                Product.ListPrefetched("Shippings")
            Case "FND"
                Me.OrderMaster.Details.FillControl("Product.FundRaisingProduct").PreFetch = True
            Case "XBT"
                Me.OrderMaster.Details.FillControl("Product.ExhibitionProduct").PreFetch = True
            Case "TRN"
                Me.OrderMaster.Details.FillControl("Product.Transcript").PreFetch = True
            Case "CRT"
        End Select

        filter = New CALNENIX.API.Core.Filter(Me.Schema)
        filter.Add("ProductId", ProductId.ToString())
        Me.OrderMaster.Details.PrefetchData(filter)
    End Sub
#End Region

#Region " Validation "
    ''' <summary>
    ''' The order matters here. Required-property rules are applied first. The two issues are
    ''' cleared and then re-asserted so stale results disappear. Base validation runs only for lines
    ''' that are not dirty. Schedule maintenance runs only when no issue is present at that point.
    ''' </summary>
    Public Overrides Sub Validate()
        SetPropertyRequiredBasedOnStatus()

        EmailAdressNotAvailableforDigitalSubscriberIssue.Assert(False, Me)
        ZeroPriceProductAmountIssue.Assert(False, Me, String.Empty)

        ' A digital subscription line needs an email address unless it is cancelled.
        If Not Utilities.StringsEqual(LineStatusCodeString, "C") AndAlso IsDigitalSubscription AndAlso DigitalSubscriptionEmailAddress.Length = 0 Then
            EmailAdressNotAvailableforDigitalSubscriberIssue.Assert(True, Me)
        End If

        ' The fund solicitor is set only for donation lines whose row is newly added.
        If Product IsNot Nothing AndAlso Product.IsDonationFlag AndAlso Me.SourceRow.RowState = DataRowState.Added Then
            SetFundSolicitor()
        End If

        ' A non-immediate pay frequency with an empty schedule collection falls back to IMMEDIATE.
        If Not String.IsNullOrEmpty(PayFrequencyCodeString) AndAlso Not Utilities.StringsEqual(PayFrequencyCodeString, "IMMEDIATE") AndAlso PaymentSchedules IsNot Nothing AndAlso PaymentSchedules.Count = 0 Then
            PayFrequencyCodeString = "IMMEDIATE"
        End If

        ' A positive actual total on a zero-price product raises the issue, with a message naming
        ' the product code.
        ZeroPriceProductAmountIssue.Assert(Product IsNot Nothing AndAlso Product.ZeroPriceFlag AndAlso ActualTotalAmount > 0, Me, "Price may not be manually added for a Zero Price Product. " & ProductCode & " is Zero Price.")

        ' Key, market and list code issues that no longer apply are cleared before the base
        ' validation runs.
        If Not IsLineDirty Then
            ClearIrrelevantValidations()
            MyBase.Validate()
        End If

        Dim writeOffSchedules As Hashtable
        If Me.ValidationIssues.Count = 0 AndAlso PaymentSchedules IsNot Nothing AndAlso PaymentSchedules.Count > 0 Then
            If Utilities.StringsEqual(PayFrequencyCodeString, "MANUAL") OrElse _UnPaidScheduleDeleted Then
                ' A write-off schedule is added only once. This needs dirty schedules, a
                ' non-adjustment line, a negative WriteOffAmount and no existing WRITE_OFF
                ' schedule.
                If PaymentSchedules.IsDirty AndAlso Not IsAdjustment AndAlso WriteOffAmount < 0 AndAlso Not IsWriteOffScheduleAlreadyAdded() Then
                    writeOffSchedules = Nothing
                    UpdateScheduleStatusForWriteOff(writeOffSchedules)
                End If
                ' Pending schedules are rebalanced only when there is no order master or it is not
                ' dirty.
                If Me.OrderMaster Is Nothing OrElse Not Me.OrderMaster.IsDirty Then
                    UpdateManualPendingSchedules()
                End If
                ' Reset so that a deleted unpaid schedule triggers this maintenance only once.
                _UnPaidScheduleDeleted = False
            End If
        End If

        Dim isGraceDateReadOnly As Boolean
        Dim fileIds() As Long
        Dim index As Integer
        Dim returnedQuantity As Long

        ' On MBR and SUB lines with fulfill status T, GraceDate is aligned to CycleEndDate. The
        ' read-only flag is lifted for the assignment and then restored to its prior value.
        If Utilities.StringInArr(Subsystem, New String() {"MBR", "SUB"}) AndAlso Utilities.StringsEqual(FulfillStatusCodeString, "T") AndAlso GraceDate <> CycleEndDate Then
            isGraceDateReadOnly = Me.[ReadOnly]("GraceDate")
            Me.[ReadOnly]("GraceDate") = False
            GraceDate = CycleEndDate
            Me.[ReadOnly]("GraceDate") = isGraceDateReadOnly
        End If

        ' For ECD products with DCD files, the fulfill status is recomputed. When it is A and the
        ' line has no DCD info yet, every product file id is added, so the files are attached only
        ' once.
        If Utilities.StringsEqual(Subsystem.ToUpper(), "ECD") AndAlso Product.DCDFiles IsNot Nothing AndAlso Product.DCDFiles.Count > 0 Then
            FulfillStatusCode.Code = GetFufillStatusCode()
            If FulfillStatusCodeString = "A" AndAlso DCDInfoList.Count = 0 Then
                ' A VB upper bound of Count - 1 gives exactly Count elements.
                fileIds = New Long(Product.DCDFiles.Count - 1) {}
                For index = 0 To Product.DCDFiles.Count - 1
                    fileIds(index) = Product.DCDFiles(index).FileId
                Next
                AddDCDFiles(fileIds)
            End If
        End If

        SyncPledgeInstallmentInfo()
        CheckCertificationExpiration()

        ' Reset on each pass and re-asserted only when returned quantity exceeds the coupons still
        ' unused.
        EarnedCouponIsAlreadyUsedIssue.Assert(False, Me)
        ' Applies to invoiced, existing lines whose quantity dropped or that were cancelled. For
        ' example, an original quantity of 5 reduced to 3 returns 2, and the issue is raised if
        ' only 1 unused coupon remains.
        If InvoiceNumber.Length > 0 AndAlso Not Me.IsNewObjectFlag Then
            If CLng(Me.GetOriginalPropertyValue("OrderQuantity")) > OrderQuantity OrElse Utilities.StringsEqual(LineStatusCodeString, "C") Then
                returnedQuantity = 0
                If Utilities.StringsEqual(LineStatusCodeString, "C") Then
                    returnedQuantity = CLng(Me.GetOriginalPropertyValue("OrderQuantity"))
                Else
                    returnedQuantity = CLng(Me.GetOriginalPropertyValue("OrderQuantity")) - OrderQuantity
                End If
                If CustomerCouponExistsForOrder() AndAlso GetAvailableCouponQuatity() < returnedQuantity Then
                    EarnedCouponIsAlreadyUsedIssue.Assert(True, Me)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks for coupons earned by this order number and line number. A failed query counts as no
    ''' coupon.
    ''' </summary>
    Private Function CustomerCouponExistsForOrder() As Boolean
        Dim couponExists As Boolean = False
        Dim request As New CALNENIX.SqlObjects.ExistsRequest("CUS_COUPON")
        Dim result As CALNENIX.SqlObjects.IQueryResult

        With request
            .Tables.Add("CUS_COUPON")
            .QueryParameters.Add("CUS_COUPON", "ORIGINAL_ORDER_NO", "P_ORIGINAL_ORDER_NO", OrderNumber, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal)
            .QueryParameters.Add("CUS_COUPON", "ORIGINAL_ORDER_LINE_NO", "P_ORIGINAL_ORDER_LINE_NO", OrderLineNumber, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal)
        End With

        result = [Global].App.Execute(request)
        If result.Success Then
            couponExists = result.DataSet.Tables(0).Rows.Count > 0
        End If

        Return couponExists
    End Function

    ''' <summary>
    ''' Counts coupons earned by this line that have no target order, meaning they have not been
    ''' applied yet. It returns 0 without querying when ShipMasterCustomerId is empty.
    ''' </summary>
    Private Function GetAvailableCouponQuatity() As Integer
        Dim ds As DataSet
        Dim request As CALNENIX.DataAccess.SimpleRequest
        Dim sql As System.Text.StringBuilder = Nothing
        request = Nothing
        Dim availableQuantity As Integer

        If ShipMasterCustomerId.Length > 0 Then
            sql = New System.Text.StringBuilder()
            ' The order number is quoted through Functions.QuoteString, while the numeric line
            ' number is inserted directly.
            sql.AppendFormat("SELECT COUNT(1) As AVL_QTY FROM CUS_COUPON WHERE ORIGINAL_ORDER_NO={0} AND ORIGINAL_ORDER_LINE_NO ={1} AND TARGET_ORDER_NO IS NULL ", Functions.QuoteString(OrderNumber), OrderLineNumber)
            request = New CALNENIX.DataAccess.SimpleRequest("qty", sql.ToString(), Nothing)
            ds = ReturnDataTableQuery(request)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 AndAlso ds.Tables(0).Rows(0)("AVL_QTY") IsNot Nothing Then
                availableQuantity = CInt(ds.Tables(0).Rows(0)("AVL_QTY"))
            End If
        End If

        Return availableQuantity
    End Function
#End Region

#Region " Payment Schedules "
    ''' <summary>
    ''' Unpaid amount is ActualTotalAmount minus PaidAmount plus WriteOffAmount. New type-5
    ''' transactions for this line are then added, in base or actual amounts to match the display
    ''' mode, and the result is floored at zero. For example, 100 − 30 + (−10) = 60, and a further
    ''' −70 gives −10, which returns 0.
    ''' </summary>
    Public Overrides Property ScheduleAmount As Decimal
        Get
            Dim totalUnpaidSchedule As Decimal
            Dim scheduleUnpaid As Decimal = ActualTotalAmount - PaidAmount + WriteOffAmount
            Dim item As CALNENIX.API.AccountingInfo.IARTransaction

            For Each item In Me.OrderMaster.Transactions
                If Utilities.StringsEqual(item.TransactionTypeCodeString, "5") AndAlso item.OrderLineNumber = OrderLineNumber AndAlso item.IsNewObjectFlag Then
                    If Me.OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base Then
                        totalUnpaidSchedule += item.BaseAmount
                    Else
                        totalUnpaidSchedule += item.ActualAmount
                    End If
                End If
            Next
            scheduleUnpaid += totalUnpaidSchedule

            If scheduleUnpaid < 0 Then
                scheduleUnpaid = 0
            End If

            Return scheduleUnpaid
        End Get
        Set(ByVal value As Decimal)
            MyBase.ScheduleAmount = value
        End Set
    End Property

    ''' <summary>
    ''' Tax as a fraction of the total, for example 10 / 100 = 0.1. A zero or negative total returns
    ''' 0, which also avoids dividing by zero.
    ''' </summary>
    Public Overrides ReadOnly Property TaxRatio As Decimal
        Get
            If ActualTotalAmount > 0 Then
                Return ActualTaxAmount / ActualTotalAmount
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' PENDING schedules get their percentage recomputed from their actual due amount, with
    ''' IsAutoChange raised around each edit. Due amounts and percentages are then totalled over all
    ''' schedules. If the rounded due total differs from BaseTotalAmount / Xrate, or the percentages
    ''' do not sum to 100, the last schedule absorbs the differences.
    ''' </summary>
    Private Sub UpdateManualPendingSchedules()
        Dim actualDueTotal, dueTotal, percentageTotal As Decimal
        percentageTotal = 0
        dueTotal = 0
        actualDueTotal = 0
        Dim lastSchedule, schedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule

        For Each schedule In PaymentSchedules
            If Utilities.StringsEqual(schedule.PaymentStatusCodeString, "PENDING") Then
                schedule.IsAutoChange = True
                If ActualTotalAmount <> 0 Then
                    schedule.PercentageDue = Currency.Round(schedule.ActualDueAmount * 100 / ActualTotalAmount, CStr(3))
                End If
                schedule.IsAutoChange = False
            End If
            dueTotal += schedule.DueAmount
            actualDueTotal += schedule.ActualDueAmount
            percentageTotal += schedule.PercentageDue
        Next

        If Currency.Round(dueTotal, CurrencyCode) <> Currency.Round(BaseTotalAmount / Xrate, CurrencyCode) OrElse percentageTotal <> 100 Then
            ' The caller guarantees at least one schedule, so the last index is valid.
            lastSchedule = PaymentSchedules(PaymentSchedules.Count - 1)
            lastSchedule.IsAutoChange = True
            ' The last schedule's due amount absorbs the gap to BaseTotalAmount, its actual due
            ' amount the gap to ActualTotalAmount, and its percentage the gap to 100.
            lastSchedule.DueAmount = lastSchedule.DueAmount + (BaseTotalAmount - dueTotal)
            lastSchedule.ActualDueAmount = lastSchedule.ActualDueAmount + (ActualTotalAmount - actualDueTotal)
            lastSchedule.PercentageDue = lastSchedule.PercentageDue + (100 - percentageTotal)
            lastSchedule.IsAutoChange = False
        End If
    End Sub

    ''' <summary>
    ''' True when any schedule has the WRITE_OFF payment status.
    ''' </summary>
    Private Function IsWriteOffScheduleAlreadyAdded() As Boolean
        Dim writeOffSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule = Nothing
        writeOffSchedule = CType(PaymentSchedules.FindObject("PaymentStatusCodeString", "WRITE_OFF"), CALNENIX.API.OrderInfo.IOrderPaymentSchedule)
        Return Not writeOffSchedule Is Nothing
    End Function
#End Region

    ''' <summary>
    ''' Each code issue is cleared when the code is blank or resolves. A non-blank code that does
    ''' not resolve keeps its issue.
    ''' </summary>
    Private Sub ClearIrrelevantValidations()
        If KeyCode.Length <= 0 OrElse KeyCodeInfo IsNot Nothing Then
            InvalidKeyCodeIssue.Assert(False, Me)
        End If
        If MarketCode.Length <= 0 OrElse IsMarketCodeValid Then
            InvalidMarketCodeIssue.Assert(False, Me)
        End If
        If ListCode.Length <= 0 OrElse ListCodeInfo IsNot Nothing Then
            InvalidListCodeIssue.Assert(False, Me)
        End If
    End Sub

#Region " Parent Line "
    ''' <summary>
    ''' Stored independently. ParentDetail resolves through RelatedLineNumber, not through this
    ''' value.
    ''' </summary>
    Public Overrides Property ParentLineNo As Integer
        Get
            Return _ParentLineNo
        End Get
        Set(ByVal value As Integer)
            _ParentLineNo = value
        End Set
    End Property

    ''' <summary>
    ''' The cached parent is refreshed whenever RelatedLineNumber no longer matches its line number.
    ''' A value set through the setter is therefore replaced on the next read if the numbers differ.
    ''' It returns Nothing when no detail carries that number.
    ''' </summary>
    Public Overrides Property ParentDetail As CALNENIX.API.OrderInfo.IOrderDetail
        Get
            If _ParentDetail Is Nothing OrElse RelatedLineNumber <> _ParentDetail.OrderLineNumber Then
                _ParentDetail = CType(Me.OrderMaster.Details.FindObject("OrderLineNumber", RelatedLineNumber), CALNENIX.API.OrderInfo.IOrderDetail)
            End If
            Return _ParentDetail
        End Get
        Set(ByVal value As CALNENIX.API.OrderInfo.IOrderDetail)
            _ParentDetail = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Payment priority comes from the cached subsystem entry for this line's subsystem.
    ''' </summary>
    Public Overrides ReadOnly Property SubSystemPriority As Integer
        Get
            Return CachedApplicationData.ApplicationDataCache.SubSystem(Subsystem).PayPriority
        End Get
    End Property
End Class
End Namespace
