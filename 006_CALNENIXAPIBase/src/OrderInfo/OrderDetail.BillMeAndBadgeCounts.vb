' Extends the generated order-line object with computed amounts, bill-me handling, badge counts
' and field-change handlers for adjustment, agency discount and commission fields. The write-off
' amount, the paid badge list and the bill-me user lookup are each computed on first read and kept
' in backing fields, and nothing in this file clears them. On the bill-me path, the IsBillMe
' setter checks IsProductAndCustomerQualifyForBillMe, then OverrideLineStatusForBillMe pushes a
' target status onto related lines, with CanChangeLineStatus filtering each one. Paid and free
' badge totals are set against GetTotalUsed to give remaining counts. OnFillComplete runs after
' loading to set read-only and required flags and to summarise payment schedules.
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail


    ''' <summary>
    ''' Computed once through ComputeWriteOffAmount with the flag set to True, then served from the
    ''' cache, so later changes to the line do not change the value returned.
    ''' </summary>
    Public Overrides ReadOnly Property WriteOffAmountExcludingAdvanceWriteOff As Decimal
        Get
            If Not _IsWriteOffAmountExcludingAdvanceWriteOffComputed Then
                _WriteOffAmountExcludingAdvanceWriteOff = ComputeWriteOffAmount(Me.OrderLineNumber, True)
                _IsWriteOffAmountExcludingAdvanceWriteOffComputed = True
            End If
            Return _WriteOffAmountExcludingAdvanceWriteOff
        End Get
    End Property

    Public Overrides ReadOnly Property LinePaymentsAmount As Decimal
        Get
            ' Unlike the write-off amount above, this is recomputed on every read.
            Return ComputeLinePaymentsAmount(OrderLineNumber)
        End Get
    End Property

    ''' <summary>
    ''' Payments and write-off are added, not subtracted, so the balance only falls when they carry
    ''' negative values; for example, total 100 + payments -60 + write-off -10 gives 30. The full
    ''' WriteOffAmount is used here, not the amount excluding advance write-off.
    ''' </summary>
    Public Overrides ReadOnly Property LineBalanceAmount As Decimal
        Get
            ' Base mode uses BaseTotalAmount and every other display mode uses ActualTotalAmount;
            ' the backing field is overwritten on each read.
            If OrderMaster.AmountDisplayMode = Enumerations.OrderInfo.CurrencyToDisplay.Base Then
                _LineBalanceAmount = BaseTotalAmount + LinePaymentsAmount + WriteOffAmount
            Else
                _LineBalanceAmount = ActualTotalAmount + LinePaymentsAmount + WriteOffAmount
            End If
            Return _LineBalanceAmount
        End Get
    End Property

    Public Overrides Function OnBaseAdjustmentChange() As Boolean
        Dim retval As Boolean
        retval = True
        ' Only negative adjustments are checked, against a floor of minus the maximum adjustable
        ' revenue plus the previous adjustment. With max 500 and previous 100 the floor is -400,
        ' so -450 is rejected and -300 passes. Positive adjustments always pass.
        If (BaseAdjustment < 0 AndAlso BaseAdjustment < MaxRevenueAdjustableAmount() * -1 + PreviousAdjustmentAmount()) Then
            MaximumPermissibleAdjustmentAmount.Assert(True, Me)
            retval = False
        End If
        Return retval
    End Function

    Public Overrides Function OnAgencyUnitDiscountChange() As Boolean
        Dim retVal As Boolean = True
        ' A unit discount above the base unit price is always rejected. The issue is added and
        ' then removed at once if it has already been responded to, so an acknowledged issue does
        ' not stay in the collection.
        If AgencyUnitDiscount > BaseUnitPrice Then
            ValidationIssues.Add(New InvalidAgencyAmountEnteredIssue(Me))
            Dim key As String = InvalidAgencyAmountEnteredIssue.GetKey(Me)
            If ValidationIssues(key).Responded Then
                ValidationIssues.Remove(key)
            End If
            retVal = False
        ElseIf StringsEqual(Subsystem, "ADV") AndAlso IsAgencyUnitDiscountReadOnly Then
            If BaseUnitPrice > 0 Then
                ' For example, price 10, discount 2, adjustment 4, trade 0 and quantity 2 give a
                ' net of 10 - 2 + 2 = 10, so a unit discount of 1.5 becomes 15 percent.
                ' OrderQuantity must be nonzero, because Decimal division by zero throws.
                AgencyDiscountPercent = (AgencyUnitDiscount / (BaseUnitPrice - BaseUnitDiscount + (BaseAdjustment - BaseTradeForServiceAmount) / CType(OrderQuantity, Decimal))) * 100
                ' A positive discount percent zeroes the commission percent, and
                ' OnAgencyCommissionPercentChange does the reverse, so the two are not both
                ' positive after either handler runs.
                If AgencyDiscountPercent > 0 Then
                    AgencyCommissionPercent = 0
                End If
            Else
                ' With a zero or negative base price the percent is left untouched and the change
                ' is reported as failed.
                retVal = False
            End If
        End If
        Return retVal
    End Function

    Public Overrides Function OnAgencyDiscountPercentChange() As Boolean
        Dim retVal As Boolean = True
        ' Only ADV lines derive unit discounts from the percent. Every subsystem still refreshes
        ' the display unit price, and the handler returns True in every case.
        If StringsEqual(Subsystem, "ADV") Then
            ' Both base and actual unit discounts use the same net-unit-price formula as
            ' OnAgencyUnitDiscountChange, each in its own currency column, and are rounded to
            ' CurrencyCode. A net of 10 at 15 percent gives 1.5.
            AgencyUnitDiscount = ((BaseUnitPrice - BaseUnitDiscount + (BaseAdjustment - BaseTradeForServiceAmount) / CType(OrderQuantity, Decimal)) * AgencyDiscountPercent) / 100
            AgencyUnitDiscount = Currency.Round(AgencyUnitDiscount, CurrencyCode)
            ActualAgencyUnitDiscount = ((ActualUnitPrice - ActualUnitDiscount + (ActualAdjustment - ActualTradeForServiceAmount) / CType(OrderQuantity, Decimal)) * AgencyDiscountPercent) / 100
            ActualAgencyUnitDiscount = Currency.Round(ActualAgencyUnitDiscount, CurrencyCode)
            If AgencyDiscountPercent > 0 Then
                AgencyCommissionPercent = 0
            End If
        End If
        EnableDisableDisplayUnitPrice()
        Return retVal
    End Function

    Public Overrides Function OnAgencyCommissionPercentChange() As Boolean
        Dim retVal As Boolean = True
        Dim dblCommPer As Decimal = 0
        ' When commission is set while a discount percent is also positive, the percent is zeroed
        ' first. The formula below then yields 0 for both unit discounts.
        If AgencyCommissionPercent > 0 AndAlso AgencyDiscountPercent > 0 Then
            AgencyDiscountPercent = 0
            AgencyUnitDiscount = ((BaseUnitPrice - BaseUnitDiscount + (BaseAdjustment - BaseTradeForServiceAmount) / CType(OrderQuantity, Decimal)) * AgencyDiscountPercent) / 100
            AgencyUnitDiscount = Currency.Round(AgencyUnitDiscount, CurrencyCode)

            ActualAgencyUnitDiscount = ((ActualUnitPrice - ActualUnitDiscount + (ActualAdjustment - ActualTradeForServiceAmount) / CType(OrderQuantity, Decimal)) * AgencyDiscountPercent) / 100
            ActualAgencyUnitDiscount = Currency.Round(ActualAgencyUnitDiscount, CurrencyCode)
        End If
        ' Without the manual agency commission flag the change is reported as failed, though the
        ' discount clearing above has already happened.
        If ManualAgencyCommissionFlag Then
            ' Only modified lines that already have commission rows are compared. Their
            ' ORDER-activity total for AGENCY is matched against the entered percent, and the
            ' update is called only when the two differ.
            If ObjectState = Enumerations.BusinessObjectState.Modified AndAlso Commissions.Count > 0 Then
                dblCommPer = GetTotalCommissionPercentForOrderLine("AGENCY")
                If Not dblCommPer = AgencyCommissionPercent Then
                    UpdateCommissionPercentForOrderLine("AGENCY")
                End If
            End If
        Else
            retVal = False
        End If
        Return retVal
    End Function

    Public Overrides Function OnSalesCommissionPercentChange() As Boolean
        Dim retVal As Boolean = True
        Dim dblCommPer As Decimal = 0
        ' Mirrors the agency handler for SALES commissions, with no discount interaction.
        If ManualSalesCommissionFlag Then
            If ObjectState = Enumerations.BusinessObjectState.Modified AndAlso Commissions.Count > 0 Then
                dblCommPer = GetTotalCommissionPercentForOrderLine("SALES")
                If Not dblCommPer = SalesCommissionPercent Then
                    UpdateCommissionPercentForOrderLine("SALES")
                End If
            End If
        Else
            retVal = False
        End If
        Return retVal
    End Function

    Private Sub UpdateCommissionPercentForOrderLine(ByVal strCommType As String)
    End Sub

    ''' <summary>
    ''' Sums, over every commission row of the given type, the percent on that row's first detail
    ''' whose activity code is ORDER. Rows without such a detail add nothing, and no matching rows
    ''' gives 0.
    ''' </summary>
    Private Function GetTotalCommissionPercentForOrderLine(ByVal strCommType As String) As Decimal
        Dim total As Decimal = 0
        Dim commissionLines() As CALNENIX.API.Core.IBusinessObject = Commissions.FindAll("CommissionTypeCode", strCommType)
        Dim detailCommission As IOrderDetailCommission
        Dim commissionActivityDetail As IOrderDetailCommissionDetail = Nothing
        If commissionLines.Length > 0 Then
            For Each detailCommission In commissionLines
                commissionActivityDetail = CType(detailCommission.CommissionDetails.FindObject("CommissionActivityCode", "ORDER"), IOrderDetailCommissionDetail)
                If Not commissionActivityDetail Is Nothing Then
                    total += commissionActivityDetail.CommissionPercent
                End If
            Next
        End If

        Return total
    End Function

    Public Overrides Property IsAdjustment As Boolean
        Get
            Return _IsAdjustment
        End Get
        Set(ByVal Value As Boolean)
            _IsAdjustment = Value
        End Set
    End Property

    Public Overrides ReadOnly Property PaidBadgeList As CALNENIX.API.Core.ICodeList
        Get
            Dim iProductInfo As CALNENIX.API.ProductInfo.IProduct
            ' Built once from the product's badge products as code to short name, then served from
            ' the cache.
            If _PaidBadgeList Is Nothing Then
                _PaidBadgeList = New CALNENIX.API.Core.CodeList
                For Each iProductInfo In Product.BadgeProducts
                    With iProductInfo
                        _PaidBadgeList.Add(.ProductCode, .ShortName)
                    End With
                Next
            End If
            Return _PaidBadgeList
        End Get
    End Property

    Public Overrides Property RateStructureQualificationMode As String
        Get
            Return _QualificationMode
        End Get
        Set(ByVal value As String)
            _QualificationMode = value
        End Set
    End Property

    Public Overrides ReadOnly Property IsReplacementIssueOrderLine As Boolean
        Get
            ' The rate code, rate structure and base total are read as their original values, not
            ' the edited ones. The rate info is looked up for every line, before the subsystem
            ' check.
            Dim strOriginalRateCode = CType(GetOriginalPropertyValue("RateCode"), String)
            Dim depRateCodeInfo As CALNENIX.API.ProductInfo.IProductRateCode
            Dim strOriginalRate = CType(GetOriginalPropertyValue("RateStructure"), String)
            Dim decOriginalBaseTotalAmount = CType(GetOriginalPropertyValue("BaseTotalAmount"), Decimal)
            depRateCodeInfo = Product.RateCodes.GetRate(strOriginalRate, strOriginalRateCode)
            ' Only existing SUB lines whose line number differs from RelatedLineNumber can
            ' qualify; all other lines return False.
            If Me.IsNewObjectFlag = False AndAlso Subsystem = "SUB" AndAlso OrderLineNumber <> RelatedLineNumber Then
                ' If the parent is a SUB line whose original rate is included in audit, this
                ' line's own audit flag is not checked. Otherwise this line's original rate must
                ' itself be included in audit, or the result is False.
                If StringsEqual(ParentDetail.Subsystem, "SUB") AndAlso ParentDetail.Product.RateCodes.GetRate(CType(ParentDetail, CALNENIX.API.Core.IBusinessObject).GetOriginalPropertyValue("RateStructure").ToString(), CType(ParentDetail, CALNENIX.API.Core.IBusinessObject).GetOriginalPropertyValue("RateCode").ToString()).IncludeInAuditFlag Then
                ElseIf depRateCodeInfo.IncludeInAuditFlag = False Then
                    Return False
                End If
                ' The line then qualifies only if its original base total was zero and its
                ' original rate's audit type is RI.
                If decOriginalBaseTotalAmount = 0 AndAlso StringsEqual(depRateCodeInfo.AuditTypeCodeString, "RI") Then
                    Return True
                End If
            End If
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property IsProductAndCustomerQualifyForBillMe() As Boolean
        Get
            Dim qualifyForBillMe = False
            ' Every link in the chain must hold: an order master, the WEB order method, a product,
            ' a bill-to customer and web control data with both the bill-me and ecommerce flags
            ' set. Any missing link gives False.
            If OrderMaster IsNot Nothing Then
                If StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") Then
                    If Product IsNot Nothing Then
                        If OrderMaster.BillToCustomer IsNot Nothing Then
                            If Product.WebControl IsNot Nothing Then
                                If Product.WebControl.AllowBillMeFlag = True AndAlso Product.WebControl.EcommerceFlag = True Then
                                    ' The ecommerce window must contain today's server date, and
                                    ' an end date of Date.MinValue means no end. With a begin date
                                    ' of yesterday and no end date the window is open, while an
                                    ' end date before today closes it.
                                    If (Product.WebControl.EcommerceBeginDate <= App.ServerDateTime.Date AndAlso Product.WebControl.EcommerceEndDate = Date.MinValue) OrElse (Product.WebControl.EcommerceBeginDate <= App.ServerDateTime.Date AndAlso Product.WebControl.EcommerceEndDate >= App.ServerDateTime.Date) Then
                                        ' The bill-me user rows are fetched once, filtered by
                                        ' bill-to master and sub customer and by organization and
                                        ' unit, and then cached. Later calls reuse them even if
                                        ' the bill-to customer changes.
                                        If _BillMeUser Is Nothing Then
                                            _BillMeUser = CType(GetCollection(NamespaceEnum.WebInfo, "WebUserBillmes"), CALNENIX.API.WebInfo.IWebUserBillmes)
                                            _BillMeUser.Filter.Add("MasterCustomerId", OrderMaster.BillMasterCustomerId)
                                            _BillMeUser.Filter.Add("SubCustomerId", CType(OrderMaster.BillSubCustomerId, String))
                                            _BillMeUser.Filter.Add("OrganizationId", OrderMaster.OrganizationId)
                                            _BillMeUser.Filter.Add("OrganizationUnitId", OrderMaster.OrganizationUnitId)
                                            _BillMeUser.Fill()
                                        End If
                                        ' Only the first returned row's AllowBillmeFlag is
                                        ' consulted.
                                        If _BillMeUser.Count > 0 Then
                                            If _BillMeUser(0).AllowBillmeFlag = True Then
                                                qualifyForBillMe = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Return qualifyForBillMe
        End Get
    End Property

    Public Overrides Property FacilityId As String
        Get
            Return MyBase.FacilityId
        End Get
        Set(ByVal Value As String)
            MyBase.FacilityId = Value
            ' For existing lines, the order master is asked to recompute order lines for the new
            ' facility; new lines only store the value.
            If Not Me.IsNewObjectFlag Then
                Me.OrderMaster.RecomputeOrderLines("FacilityId", Value, Me.OrderLineNumber)
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property IsPORequiredForBillMeProduct As Boolean
        Get
            ' Also requires the purchase-order flag of the current business context's organization
            ' unit, read from cached application data.
            Return (IsProductAndCustomerQualifyForBillMe AndAlso CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BillMePurchaseOrderRequiredFlag)
        End Get
    End Property

    Public Overrides Property IsBillMe As Boolean
        Get
            ' For new lines the value is read once from the container's deserialized data under
            ' THE_BILL_ME_LATER. A case-insensitive "true" gives True, and an empty or any other
            ' string gives False. Existing lines return the field as it stands.
            If Not _billMeLaterRetrieved AndAlso Me.IsNewObjectFlag Then
                Dim billMeData = CType(Me.OrderMaster.Container, OrderMasters).GetDeSerializedData(OrderNumber, OrderLineNumber, "THE_BILL_ME_LATER")
                _IsBillMe = CBool(If(String.IsNullOrEmpty(billMeData), 0, If(billMeData.ToLower = "true", 1, 0)))
                _billMeLaterRetrieved = True
            End If
            Return _IsBillMe
        End Get
        Set(ByVal Value As Boolean)
            ' Assignments are ignored entirely unless the line is in Edit state.
            If Me.ObjectState = Enumerations.BusinessObjectState.Edit Then
                ' Turning bill-me off resets related lines to the subsystem's default status
                ' before the new value is stored.
                If Me._IsBillMe AndAlso Not Value Then
                    OverrideLineStatusForBillMe()
                End If
                _IsBillMe = Value
                ' A child line cannot be bill-me while its parent is not.
                If Not IsMainLine AndAlso ParentDetail IsNot Nothing AndAlso Not ParentDetail.IsBillMe Then
                    _IsBillMe = False
                End If
                If Me._IsBillMe Then
                    ' Turning bill-me on only sticks if the product and customer qualify. In that
                    ' case related lines move to the bill-me default status; otherwise the value
                    ' is forced back to False.
                    If IsProductAndCustomerQualifyForBillMe Then
                        OverrideLineStatusForBillMe(True)
                    Else
                        _IsBillMe = False
                    End If
                End If
                _billMeLaterRetrieved = True
            End If
        End Set
    End Property

    Private Sub OverrideLineStatusForBillMe(Optional ByVal IsBillMeDefault As Boolean = False)
        Dim detailInfo As CALNENIX.API.OrderInfo.IOrderDetail = Nothing
        Dim pStatus As String = ""
        Dim lineItem As String
        Dim Found As Boolean

        ' The bill-me default comes from the organization unit, and a PO default is applied as A.
        ' Otherwise the subsystem's default line status is used.
        If IsBillMeDefault Then
            pStatus = GetBillMeDefault()
            If StringsEqual(pStatus, "PO") Then
                pStatus = "A"
            End If
        Else
            pStatus = GetDefaultLineStatus(Subsystem)
        End If

        ' Statuses are only pushed when this line is A, or is P on an order whose status is A, and
        ' only when the target status differs from this line's own.
        If (StringsEqual(LineStatusCodeString, "P") AndAlso StringsEqual(OrderMaster.OrderStatusCodeString, "A")) OrElse StringsEqual(LineStatusCodeString, "A") Then
            If Not StringsEqual(LineStatusCodeString, pStatus) Then
                Dim all_lineNos As String = ""
                Dim relatedLines() As String = Nothing
                ' The related line numbers arrive as a comma-separated string. Each detail on the
                ' order is matched against it by number, and each match is gated by
                ' CanChangeLineStatus.
                all_lineNos = Me.OrderMaster.GetRelatedLineNos(Me.OrderLineNumber)
                relatedLines = Split(all_lineNos, ",")

                For iDetail As Integer = 0 To OrderMaster.Details.Count - 1
                    detailInfo = OrderMaster.Details.Item(iDetail)
                    Found = False
                    For itemIndx As Integer = 0 To relatedLines.Length - 1
                        lineItem = CType(relatedLines(itemIndx), String)
                        If detailInfo.OrderLineNumber = CType(lineItem, Integer) Then
                            Found = True
                            Exit For
                        End If
                    Next

                    If Found Then
                        If CanChangeLineStatus(detailInfo, pStatus) Then
                            ' PreventRecursion is raised only for the duration of the status
                            ' assignment and lowered again afterwards.
                            detailInfo.PreventRecursion = True
                            detailInfo.LineStatusCode.Code = pStatus
                            detailInfo.PreventRecursion = False
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only A or P may be applied. A is refused for any line other than this line's parent while
    ''' that parent is P, and A is refused for a P line flagged as a short-pay reject. For example,
    ''' a sibling line with a P parent cannot move to A, but the parent itself can.
    ''' </summary>
    Private Function CanChangeLineStatus(oDetail As CALNENIX.API.OrderInfo.IOrderDetail, ProposedStatus As String) As Boolean
        If Not StringsEqual(ProposedStatus, "A") AndAlso Not StringsEqual(ProposedStatus, "P") Then
            Return False
        ElseIf ParentDetail IsNot Nothing AndAlso ParentDetail.Guid <> oDetail.Guid AndAlso StringsEqual(ParentDetail.LineStatusCodeString, "P") AndAlso StringsEqual(ProposedStatus, "A") Then
            Return False
        ElseIf StringsEqual(ProposedStatus, "A") AndAlso StringsEqual(oDetail.LineStatusCodeString, "P") AndAlso oDetail.IsShortPayReject Then
            Return False
        End If
        Return True
    End Function

    Private Function GetBillMeDefault() As String
        Return (CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).DefaultBillMeStatusCodeString)
    End Function

    Public Overrides ReadOnly Property TotalPaidBadge As Integer
        Get
            Dim badgeQty As Integer = 0
            Dim Detail As CALNENIX.API.OrderInfo.IOrderDetail
            Dim key As String = ""

            ' XBT lines sum the quantities of order lines related to this one with product type
            ' BADGES and status other than C; two such lines of 3 and 2 give 5. MTG BADGE lines
            ' not in status C take their free badge allowance. Every other case returns 0.
            If StringsEqual(Subsystem, "XBT") Then
                key = "BADGES"
                For Each Detail In OrderMaster.Details
                    If Detail.RelatedLineNumber = OrderLineNumber AndAlso StringsEqual(Detail.ProductTypeCodeString, key) AndAlso Not StringsEqual(Detail.LineStatusCodeString, "C") Then
                        badgeQty += Detail.OrderQuantity
                    End If
                Next
            ElseIf StringsEqual(Subsystem, "MTG") Then
                key = "BADGE"
                If StringsEqual(ProductTypeCodeString, key) AndAlso Not StringsEqual(LineStatusCodeString, "C") Then
                    badgeQty = TotalFreeBadge
                End If
            End If
            Return badgeQty
        End Get
    End Property

    Public Overrides ReadOnly Property TotalPaidBadgeUsed As Integer
        Get
            Return GetTotalUsed(True)
        End Get
    End Property

    Public Overrides ReadOnly Property TotalPaidBadgesRemaining As Integer
        Get
            ' This can go negative when more paid badges are used than were bought, unlike the
            ' free remaining count, which is clamped.
            Return (TotalPaidBadge - TotalPaidBadgeUsed)
        End Get
    End Property

    Public Overrides ReadOnly Property TotalFreeBadge As Integer
        Get
            Dim MaxFreeBadges As Integer = 0
            Dim maxFreeBadgesSqFtArea As Integer = 0
            If Not Product Is Nothing Then
                If StringsEqual(Subsystem, "XBT") Then
                    ' Other exhibit product types with a booth, and products without exhibition data, return 0.
                    If (StringsEqual(Me.Product.ProductTypeCodeString, "BOOTH") OrElse StringsEqual(Me.Product.ProductTypeCodeString, "SHARE") OrElse Me.Productbooth Is Nothing) AndAlso Me.Product.ExhibitionProduct IsNot Nothing Then
                        'For Shared Booth Product Type and product without booth
                        If StringsEqual(Me.Product.ProductTypeCodeString, "SHARE") Then
                            ' A shared booth takes the share minimum directly, whatever the free
                            ' badge rule is.
                            MaxFreeBadges = Me.Product.ExhibitionProduct.MinFreeBadgesShare
                        Else
                            ' BOOTH uses the per-booth count, falling back to the primary minimum
                            ' when that count is 0. A rule code matching neither case leaves 0.
                            Select Case Me.Product.ExhibitionProduct.FreeBadgeRuleCodeString
                                Case "BOOTH"
                                    MaxFreeBadges = Me.Product.ExhibitionProduct.FreeBadgesPer
                                    If MaxFreeBadges = 0 Then
                                        MaxFreeBadges = Me.Product.ExhibitionProduct.MinFreeBadgesPrimary
                                    End If
                                Case "SQFT"
                                    If Not Me.Product Is Nothing AndAlso Not Me.Product.ParentProductInfo Is Nothing AndAlso Not Me.Product.ParentProductInfo.ExhibitionProduct Is Nothing Then
                                        maxFreeBadgesSqFtArea = Me.Product.ParentProductInfo.ExhibitionProduct.FreeBadgePerSquareUnit
                                    End If
                                    If maxFreeBadgesSqFtArea > 0 AndAlso Me.Productbooth IsNot Nothing Then
                                        ' Square units divided by the parent's area per badge
                                        ' unit, times FreeBadgesPer, is then converted to Integer
                                        ' with ties rounding to even. For example, 200 / 100 × 2 =
                                        ' 4, 150 / 100 × 1 = 1.5 gives 2, and 2.5 gives 2.
                                        MaxFreeBadges = CType((Me.Productbooth.SquareUnits / New Decimal(maxFreeBadgesSqFtArea)) * Me.Product.ExhibitionProduct.FreeBadgesPer, Decimal)
                                    Else
                                        ' If there is no parent exhibition data, no booth or the
                                        ' per-unit area is 0, the primary minimum is used.
                                        MaxFreeBadges = Me.Product.ExhibitionProduct.MinFreeBadgesPrimary
                                    End If
                            End Select
                        End If
                    Else
                        Return MaxFreeBadges
                    End If
                ElseIf StringsEqual(Subsystem, "MTG") AndAlso Not StringsEqual(Product.ProductTypeCodeString, "EXAMPROD") Then
                    Dim rateInfo As CALNENIX.API.ProductInfo.IProductRateCode
                    For Each rateInfo In Me.Product.RateCodes
                        If StringsEqual(rateInfo.RateCodeString, RateCodeString) AndAlso StringsEqual(rateInfo.RateStructureString, RateStructureString) Then
                            MaxFreeBadges = CType(rateInfo.MaxBadges * OrderQuantity, Integer)
                            Exit For
                        End If
                    Next
                End If
            End If
            Return MaxFreeBadges
        End Get
    End Property

    Public Overrides ReadOnly Property TotalFreeBadgeUsed As Integer
        Get
            Return GetTotalUsed(False)
        End Get
    End Property

    Public Overrides ReadOnly Property TotalFreeBadgeRemaining As Integer
        Get
            ' Clamped at 0 when usage exceeds the allowance, so 7 used against 5 free gives 0
            ' rather than -2.
            If TotalFreeBadgeUsed > TotalFreeBadge Then
                Return 0
            Else
                Return (TotalFreeBadge - TotalFreeBadgeUsed)
            End If
        End Get
    End Property

    Private ReadOnly Property IsRenewableProductExistsForPackage As Boolean
        Get
            Dim retVal As Boolean = False
            ' Only package lines of product type P are checked. The first related sub-product line
            ' that reports itself renewable, called with False, ends the search with True.
            If StringsEqual(Me.ProductTypeCodeString, "P") Then
                Dim childLine As String() = Nothing
                Dim allChildLines As String
                allChildLines = GetRelatedSubProductLines()
                If allChildLines.Length > 0 Then
                    childLine = Split(allChildLines, ",")
                    Dim detailIndex As Integer
                    For detailIndex = 0 To childLine.Length - 1
                        Dim childObjWithSameLineNumber As CALNENIX.API.OrderInfo.IOrderDetail
                        ' Each child line number is parsed to Integer and looked up on the order's
                        ' details, and the result is used without a null check.
                        childObjWithSameLineNumber = CType(Me.OrderMaster.Details.FindObject("OrderLineNumber", CType(childLine(detailIndex), Integer)), CALNENIX.API.OrderInfo.IOrderDetail)
                        If childObjWithSameLineNumber.IsOrderLineRenewable(False) Then
                            retVal = True
                            Exit For
                        End If
                    Next
                End If
            End If
            Return retVal
        End Get
    End Property

    Public Overrides ReadOnly Property PaymentSchedules As CALNENIX.API.OrderInfo.IOrderPaymentSchedules
        Get
            If Me.OrderMaster.PaymentSchedules.Count > 0 Then
            End If
            Return MyBase.PaymentSchedules
        End Get
    End Property

    Public Overrides Sub OnFillComplete()
        ' The base fill completion runs first, so the flags set below override any it set.
        MyBase.OnFillComplete()
        EnableDisableBeginAndEndDates()
        SetSpaceReductionFeeEnableDisable(False)
        If Productbooth IsNot Nothing Then
            'Save the Original Booth Number
            OriginalBoothNumber = Productbooth.BoothNumber
        End If
        ' Marketing fields are locked only when a key code is present and resolves to key code
        ' info.
        SetMKTFieldsReadonly(KeyCode.Length > 0 AndAlso KeyCodeInfo IsNot Nothing)
        If Subsystem = "FND" Then
            SetFundRelatedReadOnly()
            EnableDisableDisplayUnitPrice()
        End If

        SetEmailAddressForDigitalSubscription(Me)
        Me.ReadOnly("ConfirmationDate") = True
        ' InitialBeginDate stays editable only for MBR and SUB lines. ShipDate below stays
        ' editable only for INV lines whose fulfill status is P.
        Me.ReadOnly("InitialBeginDate") = Not (Subsystem = "MBR" OrElse Subsystem = "SUB")
        SetPaymentScheduleInfo()
        Me.ReadOnly("ShipDate") = Not (StringsEqual(Subsystem, "INV") AndAlso StringsEqual(Me.FulfillStatusCodeString, "P"))

        If Subsystem = "XBT" AndAlso Productbooth IsNot Nothing Then
            ' Booth requirements are set only when the booth is not already being edited. The two
            ' _Booth flags remember this for SetPropertyRequiredBasedOnStatus. BoothNumber is
            ' required only on status A lines that already carry a booth number.
            If Productbooth.ObjectState <> Enumerations.BusinessObjectState.Edit Then
                Productbooth.Required("Location") = True
                Productbooth.Required("BoothTypeCode") = True
                _BoothLocationRequired = True
                If Me.LineStatusCodeString = "A" And Me.BoothNumber.Length > 0 Then
                    Productbooth.Required("BoothNumber") = True
                    _BoothNumberRequired = True
                Else
                    Productbooth.Required("BoothNumber") = False
                End If
            End If
        End If

        Me.ReadOnly("ManualWarehouseFlag") = True
        ' On INV lines in status R, the line status, fulfill status and manual ship flag are
        ' locked. The fulfill status is also locked for INV product type S.
        Me.ReadOnly("LineStatusCode") = StringsEqual(Subsystem, "INV") AndAlso StringsEqual(Me.LineStatusCodeString, "R")
        Me.ReadOnly("FulfillStatusCode") = StringsEqual(Subsystem, "INV") AndAlso (StringsEqual(Me.LineStatusCodeString, "R") OrElse StringsEqual(Me.ProductTypeCodeString, "S"))
        Me.ReadOnly("ManualShipFlag") = StringsEqual(Subsystem, "INV") AndAlso StringsEqual(Me.LineStatusCodeString, "R")

        _UnPaidScheduleDeleted = False
        EnableDisableRenewToCCFlag()
    End Sub

    Private Sub SetPropertyRequiredBasedOnStatus()

        ' For existing XBT lines with a booth, status C drops all three booth requirements. Any
        ' other status restores the values remembered at fill time, with the location flag driving
        ' both Location and BoothTypeCode.
        If Not Me.IsNewObjectFlag AndAlso Subsystem = "XBT" AndAlso Productbooth IsNot Nothing Then
            If Me.LineStatusCodeString = "C" _
            Then
                Productbooth.Required("Location") = False
                Productbooth.Required("BoothTypeCode") = False
                Productbooth.Required("BoothNumber") = False
            Else
                Productbooth.Required("Location") = _BoothLocationRequired
                Productbooth.Required("BoothTypeCode") = _BoothLocationRequired
                Productbooth.Required("BoothNumber") = _BoothNumberRequired

            End If
        End If


    End Sub

    Public Overrides Sub FillCompleted()
        MyBase.FillCompleted()
        If Me.OrderMaster IsNot Nothing Then
        End If
    End Sub

    Private Sub SetPaymentScheduleInfo()
        ' Display amounts are switched to Actual before the schedule summary is built.
        SetDisplayAmountValues(Enumerations.OrderInfo.CurrencyToDisplay.Actual)
        If Not Me.OrderMaster Is Nothing Then
            ' The gate checks the order master's schedules, while the loop walks this line's
            ' PaymentSchedules.
            If Me.OrderMaster.PaymentSchedules.Count > 0 Then
                Dim sortedPaymentSchedules As Generic.List(Of CALNENIX.API.Core.IBusinessObject)
                Dim SortBy(0) As ISortPropertyInfo

                For Each paymentSchedule As CALNENIX.API.OrderInfo.IOrderPaymentSchedule In PaymentSchedules
                    ' A Date equal to Nothing is Date.MinValue, so the start date is taken from
                    ' the first schedule enumerated, which need not be the earliest due date.
                    If Me.ScheduleStartDate = Nothing Then
                        Me.ScheduleStartDate = paymentSchedule.DueDate
                    End If
                    ' The PAID and WRITE_OFF percentages are accumulated separately and other
                    ' statuses are skipped. Schedules of 40 PAID, 30 WRITE_OFF and 30 open add 40
                    ' and 30.
                    If StringInArr(paymentSchedule.PaymentStatusCodeString, "PAID", "WRITE_OFF") Then
                        If StringsEqual(paymentSchedule.PaymentStatusCodeString, "PAID") Then
                            _PaidSchedulePercentage += CType(paymentSchedule.PercentageDue, Single)
                        Else
                            _WriteOffSchedulePercentage += CType(paymentSchedule.PercentageDue, Single)
                        End If
                    End If
                Next
                Me.SchedulePeriod = GetDistinctPaymentScheduleCount()
                SortBy(0) = New SortPropertyInfo
                SortBy(0).PropertyName = "DueDate"
                SortBy(0).SortDirection = Enumerations.SortDirection.Ascending
                ' The schedules are sorted ascending by DueDate so the last entry gives the end
                ' date, in contrast with the start date taken above.
                sortedPaymentSchedules = PaymentSchedules.GetSortedList(SortBy)
                If sortedPaymentSchedules.Count > 0 Then
                    Me.ScheduleEndDate = CType(sortedPaymentSchedules(sortedPaymentSchedules.Count - 1), CALNENIX.API.OrderInfo.IOrderPaymentSchedule).DueDate
                End If

            End If
        End If
    End Sub
End Class
End Namespace
