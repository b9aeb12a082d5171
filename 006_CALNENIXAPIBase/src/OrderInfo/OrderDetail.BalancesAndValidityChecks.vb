Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.Utility
Imports System.Text
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.MarketingInfo
Imports CALNENIX.VersionedSerializationBinder
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.TicketingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.EventInfo
Imports CALNENIX.API.InventoryInfo
Imports CALNENIX.Interfaces

Namespace OrderInfo
    Partial Public Class OrderDetail
        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region " Properties "


#End Region

#Region " Procedures "

#Region " ADV "

        Private Function BuildADVDescription() As String
            Dim retVal As String = ""

            ' The contract prefix appears only for a nonzero contract id. The description always
            ' ends with the parent product and the product short name.
            If OrderMaster.AdvertisingContractId <> 0 Then
                retVal = "Contract:" & OrderMaster.AdvertisingContractId & ", "
            End If

            If OrderAdvertisingDetail IsNot Nothing AndAlso Not CALNENIX.Common.Utilities.StringsEqual(OrderAdvertisingDetail.IssueDescription, "") Then
                ' Dates use the invariant MM-dd-yyyy form so the description reads the same under
                ' any culture.
                retVal = retVal & OrderAdvertisingDetail.IssueDescription & ", " & OrderAdvertisingDetail.IssueDate.ToString("MM-dd-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ", "
            End If

            If CycleBeginDate <> Nothing Then
                retVal = retVal & CycleBeginDate.ToString("MM-dd-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "-" & CycleEndDate.ToString("MM-dd-yyyy", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ", "
            End If

            retVal = retVal & ParentProduct & ", " & Product.ShortName

            Return retVal
        End Function

#End Region

        ''' <summary>
        ''' Method for generating the RMA No. for eServices refund.
        ''' </summary>
        ''' <returns>Sets the RMANumber property when the OrderDetail has an invoice number.</returns>
        ''' <remarks></remarks>
        Public Overrides Function GenerateRMANumber() As Long
            'For eServices refunds, RMA No. is the primary key of the RMANumber entity. So It is considered as RMA no.
            If Not InvoiceNumber Is Nothing AndAlso InvoiceNumber.Length > 0 Then
                ' The RMA number column is read-only on insert and update, so both schema flags
                ' and the object flag are lifted only around the assignment. They are restored
                ' straight after so no other code can write the number.
                Me.Schema("RMANumber").IsReadOnly.OnInsert = False
                Me.Schema("RMANumber").IsReadOnly.OnUpdate = False
                Me.[ReadOnly]("RMANumber") = False
                ' The number comes from the shared sequence for ORDER_DETAIL.RMA_NUMBER. Lines
                ' without an invoice number get none.
                Me.RMANumber = APP.NextNumber("ORDER_DETAIL", "RMA_NUMBER")
                Me.[ReadOnly]("RMANumber") = True
                Me.Schema("RMANumber").IsReadOnly.OnInsert = True
                Me.Schema("RMANumber").IsReadOnly.OnUpdate = True
            End If
        End Function


        ''' <summary>
        ''' Method for generating the SpaceCreditHistory dataset.
        ''' </summary>
        ''' <returns>Returns the SpaceCreditHistory dataset.</returns>
        ''' <remarks></remarks>
        Public Overrides Function GetSpaceCreditHistory() As System.Data.DataSet
            Dim request As DataAccess.SimpleRequest
            Dim queryString As New StringBuilder

            Dim rs As New DataAccess.RequestSet
            queryString = New StringBuilder()
            With queryString
                .Append("Select OD.Order_No As [Order No], OD.Order_Line_No As [Order Line No], OD.parent_product As [Show Code], IsNull(SUM(XSC.Credit_Amount),0) As [Credit Amount], xpb.Booth_No As [Booth Number] ")
                .Append(" From Order_Master OM inner join Order_Detail OD on OM.Order_No=OD.Order_No ")
                .Append(" left outer join xbt_product_booth XPB on OD.order_no=XPB.order_no and OD.order_line_no=XPB.order_line_no ")
                .Append(" left outer join XBT_Space_Credit XSC on OD.order_no=XSC.Order_No and OD.order_line_no=XSC.order_line_no ")
                .Append(" Where OD.ship_master_customer_id = ")
                ' String keys go through QuoteString. ShipSubCustomerId is numeric and is appended
                ' as it stands.
                .Append(Functions.QuoteString(ShipMasterCustomerId))
                .Append(" And OD.Ship_Sub_Customer_Id = ")
                .Append(ShipSubCustomerId)
                .Append(" And OM.org_id  = ")
                .Append(Functions.QuoteString(BusinessContext.OrgId))
                .Append(" And OM.org_unit_id  = ")
                .Append(Functions.QuoteString(BusinessContext.OrgUnitId))
                .Append(" and OD.product_type_code='BOOTH' ")
                .Append(" and OD.invoice_no is not null ")
                ' Invoiced booth lines are returned when active, or when cancelled but still
                ' carrying a cancellation amount. IsNull turns lines with no credit rows from the
                ' outer join into a credit of 0.
                .Append(" and ( (OD.line_status_code = 'A') OR (OD.line_status_code = 'C' and od.base_cancellation_amount > 0 )  ) ")
                .Append(" GROUP BY OD.Order_No,OD.Order_Line_No,OD.parent_product,OD.product_code,XPB.Booth_No, od.line_status_code ")
            End With
            request = New DataAccess.SimpleRequest("Space Credits History", queryString.ToString)
            rs.Add(request)
            Return GetDataSet(rs)
        End Function

        ''' <summary>
        ''' This method is used to for creating HotelBridge for Hotel Reservation system which is a third party.
        ''' </summary>
        ''' <returns>Returns the Boolean value.</returns>
        ''' <remarks></remarks>
        Public Overrides Function CreateHotelReservationBridgeForShipCustomer() As Boolean
            Dim shipCustEmployer As String = String.Empty
            Dim registrantType As String = String.Empty
            ' When no new bridge can be created there is nothing to do, and the method still
            ' reports success.
            If CanCreateNewBridgeId() Then
                Dim bc As ThirdPartyInterfaces.HotelReservation.IBridgeCreation = New ThirdPartyInterfaces.HotelReservation.BridgeCreation
                If ShipCustomer.PrimaryEmployer IsNot Nothing Then
                    ' The employer name stays empty when the ship customer has no primary
                    ' employer.
                    shipCustEmployer = ShipCustomer.PrimaryEmployer.LabelName
                End If
                registrantType = bc.GetRegistrantTypeCode(Product.MeetingProduct, Me)
                If bc.CreateBridge(OrganizationId, OrganizationUnitId, Product.MeetingProduct.HotelReservationEventID, ShipCustomer.FirstName, ShipCustomer.MiddleName, ShipCustomer.LastName, _
                                   ShipAddress.Address1, ShipAddress.Address2, ShipAddress.City, ShipAddress.State, ShipAddress.PostalCode, ShipAddress.CountryCodeString, _
                                   ShipCustomer.PrimaryPhone, ShipCustomer.PrimaryFax, ShipCustomer.PrimaryEmailAddress, ShipCustomer.PrimaryJobTitle, shipCustEmployer, _
                                   registrantType, OrderNumber, OrderLineNumber) Then
                    ' Marking the hotel collection unfilled makes it reload next time, so the new
                    ' bridge shows up.
                    Me.OrderDetailHotels.IsFilled = False
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Checks if the no of associates more than limit.
        ''' </summary>
        ''' <returns>Returns boolean value on validating the no of associates limit.</returns>
        ''' <remarks>Returns boolean value as False if the no of associates reached limit else returns True.</remarks>
        Public Overrides Function IsAssociatesWithinDefinedLimit() As Boolean
            Dim scheduleDetail As IMembershipDuesScheduleDetail = Nothing
            Dim schedule As IMembershipDuesSchedule = Nothing

            'Gets the Associates allowed and ScheduleId from OrderDetailMembership
            scheduleDetail = GetScheduleDetailForCustomer()

            If scheduleDetail IsNot Nothing Then
                'Retrieving Schedule details from PriceItem schedule. 
                schedule = PriceItem.Schedules.FindObject("ScheduleId", scheduleDetail.ScheduleId)

                ''If schedule is not Nothing. Checks If LimitAssociatesFlag is not set.
                If schedule IsNot Nothing Then
                    ' The associate count is compared only when LimitAssociatesFlag is False. With
                    ' no schedule detail or schedule, the check passes.
                    If Not schedule.LimitAssociatesFlag Then

                        ''If LimitAssociatesFlag is False then compares the (AssociateMemberCount()>=scheduleDetail.AssociatesAllowed)
                        If AssociateMemberCount() >= scheduleDetail.AssociatesAllowed Then
                            'If it is True, the associates limit is reached.
                            Return False
                        End If
                    End If
                End If
            End If
            'Else Return True and continue process.
            Return True
        End Function


        ''' <summary>
        ''' Method to get the no of active associates for the order detail membership.
        ''' </summary>
        ''' <returns>Returns the count.</returns>
        ''' <remarks></remarks>
        Private Function AssociateMemberCount() As Integer
            Dim iObjects() As IBusinessObject = Nothing
            Dim associateMembersCount As Integer = 0
            ' Only associates with status ACTIVE count. A Nothing result counts as 0.
            iObjects = MembershipAssociates.FindAll("AssociateStatusCode", "ACTIVE")

            If iObjects IsNot Nothing Then
                associateMembersCount = iObjects.Length
            End If
            Return associateMembersCount
        End Function

        ''' <summary>
        ''' Method to check whether a badge can be added to the order detail.
        ''' </summary>
        ''' <returns>Returns False if no free or paid badges remain.</returns>
        ''' <remarks></remarks>
        Public Overrides Function IsBadgeAddAllowed() As Boolean
            Dim totalFreeBadgeCount As Integer = 0
            Dim totalPaidBadgeCount As Integer = 0
            totalFreeBadgeCount = TotalFreeBadge
            totalPaidBadgeCount = TotalPaidBadge

            ' Each saved paid badge uses up the paid allowance; every other badge, new or unpaid,
            ' uses up the free allowance. With TotalFreeBadge = 2 and three new badges, the third
            ' takes the free count to -1 and the check fails on that badge.
            For Each orderBadge As IOrderDetailBadge In Badges
                If orderBadge.ObjectState <> BusinessObjectState.[New] AndAlso orderBadge.PaidFlag Then
                    ''  CHECK FOR PAID BADGES AFTER SAVING RECORD
                    totalPaidBadgeCount = totalPaidBadgeCount - 1
                Else
                    ''  CHECK FOR FREE BADGES BEFORE SAVING RECORD
                    totalFreeBadgeCount = totalFreeBadgeCount - 1
                End If
                ''If totalFreeBadgeCount is less than zero then NoBadgesRemainingIssue is asserted with value True and result is returned as false.
                If totalFreeBadgeCount < 0 Then
                    NoBadgesRemainingIssue.Assert(True, orderBadge, False)
                    Return False
                ElseIf totalPaidBadgeCount < 0 Then
                    ''If totalPaidBadgeCount is less than zero then NoBadgesRemainingIssue is asserted with value True and result is returned as false.
                    NoBadgesRemainingIssue.Assert(True, orderBadge, True)
                    Return False
                Else
                    ''If  condtion fails then NoBadgesRemainingIssue is asserted with value False.
                    NoBadgesRemainingIssue.Assert(False, orderBadge, False)
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Returns True if Query executed gives one table with one record (Count of the Result=1). 
        ''' </summary>
        ''' <param name="Query">This parameter contain the sql, if execute it will give some result set.</param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsQueryResultCountIsOne(ByVal Query As String) As Boolean
            Dim request As DataAccess.SimpleRequest
            Dim result As IResultSet
            Dim ds As DataSet
            request = New DataAccess.SimpleRequest("PRODUCT_RATE_CODE", Query)
            result = APP.GetData(request)
            ds = result.Unpack

            ' This is True only for exactly one table that holds exactly one row.
            Return (Not ds Is Nothing AndAlso ds.Tables.Count = 1) And _
                ds.Tables(0).Rows.Count() = 1
        End Function

        ''' <summary>
        ''' Checks if there are any active rate codes for the product.
        ''' </summary>
        ''' <param name="CheckCondition">Check for validity based on the parameter passed.</param>
        ''' <returns>Returns true if the query result is 1.</returns>
        ''' <remarks>if there is an issue will return false.</remarks>
        Private Function CheckForProductValidity(ByVal CheckCondition As String) As Boolean
            Dim strQuery As New StringBuilder
            Dim listRateCodes As List(Of CALNENIX.API.ProductInfo.IProductRateCode)

            Select Case CheckCondition
                Case "DefaultRate"
                    'web orders, include web-only products in rate search - exclude all other products
                    If OrderMaster.OrderMethodCodeString = "WEB" Then
                        ' Web orders look only at active web rate codes. Other orders look only at
                        ' active non-web rate codes. This case returns before any query runs.
                        listRateCodes = (From t In Product.RateCodes Select rateCode = DirectCast(t, CALNENIX.API.ProductInfo.IProductRateCode) _
                                                                    Where rateCode.ActiveFlag _
                                                                    AndAlso rateCode.EcommerceFlag).ToList
                    Else
                        'non-web orders, exclude web-only products in rate search - include all other products
                        listRateCodes = (From t In Product.RateCodes Select rateCode = DirectCast(t, CALNENIX.API.ProductInfo.IProductRateCode) _
                                                                    Where rateCode.ActiveFlag _
                                                                    AndAlso Not rateCode.EcommerceFlag).ToList
                    End If
                    Return listRateCodes.Count > 0

                    ''Return value is greater than 0 to return true 
                Case "Inventory"
                    ' "top 1 1" limits the result to at most one row, so a matching inventory row
                    ' gives exactly the single row that IsQueryResultCountIsOne looks for.
                    strQuery.AppendLine(" select top 1 1 from INV_PRODUCT_DETAIL where PRODUCT_ID =")
                    strQuery.AppendLine(Me.ProductId.ToString)
                    strQuery.AppendLine(" and ACTIVE_FLAG = 'Y' AND PRIORITY_SEQ > 0 AND AVAILABLE_QTY > 0")
                    ''To check the Product in INV_PRODUCT_DETAIL is active or not.
            End Select
            ' A condition with no case builds no query and returns False.
            If strQuery.Length > 0 Then
                Return IsQueryResultCountIsOne(strQuery.ToString)
            End If
            ''Return False if result is not equal to 1.
            Return False
        End Function

        ''' <summary>
        ''' Method to get the end date of a single copy sale issue. 
        ''' </summary>
        ''' <param name="oSubIssue">Parameter Subscription Issue to be validate.</param>
        ''' <returns>Returns the datetime of the designated issue.</returns>
        ''' <remarks></remarks>
        Private Function GetSingleCopySaleEndIssueDate(ByVal oSubIssue As ISubscriptionIssue) As Date
            If oSubIssue IsNot Nothing Then
                ' With no next issue in the sequence, the issue's own date is the end date. A
                ' Nothing issue returns the default Date.
                GetSingleCopySaleEndIssueDate = oSubIssue.IssueDate
                Dim NextSeq As Long = oSubIssue.IssueSeq + 1
                Dim nSubIssue As ISubscriptionIssue = Product.SubscriptionProduct.Issues.FindObject("IssueSeq", NextSeq)
                If nSubIssue IsNot Nothing Then
                    ' The sale ends the day before the next issue. If the next issue falls on the
                    ' 15th, the end date is the 14th.
                    Return nSubIssue.IssueDate.AddDays(-1)
                End If
            End If
        End Function

        ''' <summary>
        ''' Method to get the maximum adjustable amount to preserve the entered adjustment.
        ''' </summary>
        ''' <returns>Returns the maximum adjustable amount.</returns>
        ''' <remarks></remarks>
        Private Function MaxRevenueAdjustableAmount() As Decimal
            Dim discoutAmount As Decimal = 0.0
            'CHECK PRODUCT DISCOUNT BEFORE SAVING RECORDS
            If ProductDiscountId.Length > 0 AndAlso ProductDiscountList IsNot Nothing Then
                If ProductDiscountList.FlatAmountFlag Then
                    discoutAmount = discoutAmount + (ActualUnitDiscount * OrderQuantity)
                End If
            End If

            'CHECK COUPON CODE BEFORE SAVING RECORDS
            If CouponCode.Length > 0 AndAlso Coupon IsNot Nothing Then
                If Coupon.ValueRuleCodeString <> "PERCENTAGE" Then
                    discoutAmount = discoutAmount + ActualCouponAmount
                End If
            End If

            'Return Max adjustable price in the order detail=actualUnitPrice+adjustment amount-discount
            Return ((ActualUnitPrice * OrderQuantity) + PreviousAdjustmentAmount) - discoutAmount
        End Function

        ''' <summary>
        ''' Method for getting previous adjustment amount of Order detail before updating.
        ''' </summary>
        ''' <returns>Returns previous adjustment amount.</returns>
        ''' <remarks></remarks>
        Private Function PreviousAdjustmentAmount() As Decimal
            If Not IsNewObjectFlag Then
                ' The value stored before this edit is used, so an adjustment being entered now
                ' does not count against itself. New objects have no original value and get 0.
                Return CType(Me.GetOriginalPropertyValue("ActualAdjustment"), Decimal)
            End If
            Return 0.0
        End Function


#Region "Order Detials Validations"
        ''' <summary>
        ''' Returns True if the product has check right for a MarketCode of the Order detail. 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private ReadOnly Property IsMarketCodeValid() As Boolean
            Get
                Dim retVal As Boolean = False
                If ProductCode.Length > 0 Then
                    ' The market code must be active and already valid on the order date. A
                    ' ValidTo of Nothing means it never expires, and both ends of the range count
                    ' as valid.
                    If MarketCode.Length > 0 AndAlso MarketCodeInfo IsNot Nothing AndAlso MarketCodeInfo.ActiveFlag AndAlso MarketCodeInfo.ValidFrom.Date <= OrderDate.Date Then
                        If MarketCodeInfo.ValidTo = Nothing OrElse MarketCodeInfo.ValidTo.Date >= OrderDate.Date Then
                            ' A market code with no details applies to every product. Otherwise at
                            ' least one detail must match the subsystem, parent product and
                            ' product.
                            If MarketCodeInfo.Details Is Nothing OrElse MarketCodeInfo.Details.Count = 0 Then
                                retVal = True
                            End If
                            If Not retVal Then
                                For Each x As IMarketingMarketDetail In MarketCodeInfo.Details
                                    '' IF(MARKET DETAIL subsystem COMPARES TO ORDER DETAIL subystem) 
                                    If CALNENIX.Common.Utilities.StringsEqual(x.SubsystemString, Subsystem) Then
                                        '' IF(MARKET DETAIL parent_product COMPARES TO ORDER DETAIL parent_product)
                                        If CALNENIX.Common.Utilities.StringInArr(x.ParentProduct, "", ParentProduct) Then
                                            '' IF(MARKET DETAIL product COMPARES TO ORDER DETAIL product )
                                            If CALNENIX.Common.Utilities.StringInArr(x.ProductCode, "", ProductCode) Then
                                                retVal = True
                                            End If
                                        End If
                                    End If
                                    If retVal Then
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Else
                    ' A line with no product code passes. A line with a product code but no market
                    ' code fails.
                    retVal = True
                End If

                Return retVal
            End Get
        End Property

        ''' <summary>
        ''' Returns True if all fields are null or if not empty they have a valid value. 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsFundValid() As Boolean
            ' An empty fund is valid. A fund that is set must exist and have begun by the order
            ' date. An EndDate of Nothing means no end, and the end day itself still counts.
            If Not String.IsNullOrEmpty(Fund) Then
                If FundInfo Is Nothing Then
                    Return False
                ElseIf FundInfo.BeginDate > OrderDate Then
                    Return False
                ElseIf (FundInfo.EndDate <> Nothing AndAlso FundInfo.EndDate < OrderDate) Then
                    Return False
                End If
            End If
            Return True
        End Function


        ''' <summary>
        ''' Returns True if all fields are null or if not empty they have a valid value. 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsAppealValid() As Boolean
            ' Same rule as the fund: an empty appeal is valid, and a set appeal must be known and
            ' within its date range on the order date.
            If Not String.IsNullOrEmpty(Appeal) Then
                If AppealInfo Is Nothing Then
                    Return False
                ElseIf AppealInfo.BeginDate > OrderDate Then
                    Return False
                ElseIf (AppealInfo.EndDate <> Nothing AndAlso AppealInfo.EndDate < OrderDate) Then
                    Return False
                End If
            End If
            Return True
        End Function


        ''' <summary>
        ''' Returns True if all fields are null or if not empty they have a valid value. 
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function IsCampaignValid() As Boolean
            ' Same rule as the fund: an empty campaign is valid, and a set campaign must be known
            ' and within its date range on the order date.
            If Not String.IsNullOrEmpty(Campaign) Then
                If CampaignInfo Is Nothing Then
                    Return False
                ElseIf CampaignInfo.BeginDate > OrderDate Then
                    Return False
                ElseIf (CampaignInfo.EndDate <> Nothing AndAlso CampaignInfo.EndDate < OrderDate) Then
                    Return False
                End If
            End If
            Return True
        End Function
#End Region

#End Region

#Region " Properties "

        ''' <summary>
        ''' Returns Total Line Cost
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property TotalLineCost() As Decimal
            Get
                ' The total is recomputed only when the line has transactions. Otherwise the last
                ' cached value is returned, which is 0 on a fresh object.
                If OrderTransactions.Count > 0 Then
                    _TotalLineCost = 0.0
                    ' In base display mode the base total replaces the value; otherwise the actual
                    ' total is added to the reset value.
                    If OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base Then
                        _TotalLineCost = BaseTotalAmount
                    Else
                        _TotalLineCost += ActualTotalAmount
                    End If
                End If
                Return _TotalLineCost
            End Get
        End Property

        ''' <summary>
        ''' Returns Payments And Refunds
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property PaymentsandRefunds() As Decimal
            Get
                If OrderTransactions.Count > 0 Then
                    _PaymentsandRefunds = 0.0
                    For Each trans As IARTransaction In OrderTransactions
                        If CALNENIX.Common.Utilities.StringInArr(trans.TransactionTypeCodeString, "1", "2", "3") Then
                            If OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base Then
                                _PaymentsandRefunds += trans.BaseAmount
                            Else
                                _PaymentsandRefunds += trans.ActualAmount
                            End If
                        End If
                    Next
                    ' The sum of type 1, 2 and 3 amounts has its sign flipped.
                    ' PaymentsRefundsandTransfers sums the same types but keeps the sign.
                    _PaymentsandRefunds = _PaymentsandRefunds * -1
                End If
                Return _PaymentsandRefunds
            End Get
        End Property

        ''' <summary>
        ''' Payments, Refunds and Transfers applied to the order (i.e., Receipts, Credit Memos, Transfers).
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property PaymentsRefundsandTransfers() As Decimal
            Get
                If OrderTransactions.Count > 0 Then
                    _PaymentsRefundsandTransfers = 0.0
                    For Each trans As IARTransaction In OrderTransactions
                        If CALNENIX.Common.Utilities.StringInArr(trans.TransactionTypeCodeString, "1", "2", "3") Then
                            If OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base Then
                                _PaymentsRefundsandTransfers += trans.BaseAmount
                            Else
                                _PaymentsRefundsandTransfers += trans.ActualAmount
                            End If
                        End If
                    Next
                End If
                Return _PaymentsRefundsandTransfers
            End Get
        End Property

        ''' <summary>
        ''' Returns the total of the order line transactions, excluding scheduled transactions without a receipt number.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property TotalFinalBalance() As Decimal
            Get
                If OrderTransactions.Count > 0 Then
                    _TotalFinalBalance = 0.0
                    For Each trans As IARTransaction In OrderTransactions
                        'Transactions of type 9 without receipt numbers are excluded from the final balance.
                        If Not (trans.TransactionTypeCodeString = "9" AndAlso trans.ReceiptNumber = 0) Then
                            If OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base Then
                                _TotalFinalBalance += trans.BaseAmount
                            Else
                                _TotalFinalBalance += trans.ActualAmount
                            End If
                        End If
                    Next
                End If
                Return _TotalFinalBalance
            End Get
        End Property

        Public Overrides ReadOnly Property FutureBalancebySchedule() As Decimal
            Get
                If OrderTransactions.Count > 0 Then
                    _FutureBalancebySchedule = 0.0
                    For Each trans As IARTransaction In OrderTransactions
                        ' Only scheduled (type 9) transactions that do not yet have a receipt
                        ' number are summed here.
                        If CALNENIX.Common.Utilities.StringsEqual(trans.TransactionTypeCodeString, "9") AndAlso trans.ReceiptNumber = 0 Then
                            If OrderMaster.AmountDisplayMode = CurrencyToDisplay.Base Then
                                _FutureBalancebySchedule += trans.BaseAmount
                            Else
                                _FutureBalancebySchedule += trans.ActualAmount
                            End If
                        End If
                    Next
                    _FutureBalancebySchedule = _FutureBalancebySchedule
                End If
                Return _FutureBalancebySchedule
            End Get
        End Property

        ''' <summary>
        ''' 	Total Final Balance + Future Balance by Schedule
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property CurrentBalanceDuebySchedule() As Decimal
            Get
                ' Recomputed on every read from the two properties above, with no cached result
                ' reused.
                _CurrentBalanceDuebySchedule = TotalFinalBalance + FutureBalancebySchedule
                Return _CurrentBalanceDuebySchedule
            End Get
        End Property

        ''' <summary>
        ''' Returns Total Line Cost with addition of SubProduct Line.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property TotalLineCostwithSubLine() As Decimal
            Get
                _TotalLineCostwithSubLine = 0.0
                Dim RelatedSubProductLines As String = GetRelatedSubProductLines()
                Dim SubstringArr() As String
                Dim ctr As Integer
                Dim objOrderDetail As IOrderDetail
                ' The line's own cost is counted first, and then each related sub-product line's
                ' cost is added to it.
                _TotalLineCostwithSubLine = TotalLineCost
                If RelatedSubProductLines.Length > 0 Then
                    ' The related lines come as a comma-separated list of order line numbers. Each
                    ' entry must be numeric for CInt and must match a line in the same container,
                    ' because the lookup result is used without a check.
                    SubstringArr = Split(RelatedSubProductLines, ",")
                    For ctr = 0 To SubstringArr.Length - 1
                        objOrderDetail = Container.FindObject("OrderLineNumber", CInt(SubstringArr(ctr)))
                        _TotalLineCostwithSubLine += objOrderDetail.TotalLineCost
                    Next
                End If
                Return _TotalLineCostwithSubLine
            End Get
        End Property


        Public Overrides ReadOnly Property PaymentsandRefundswithSubLine() As Decimal
            Get
                _PaymentsandRefundswithSubLine = 0.0
                Dim RelatedSubProductLines As String = GetRelatedSubProductLines()
                Dim SubstringArr() As String
                Dim ctr As Integer
                Dim objOrderDetail As IOrderDetail
                _PaymentsandRefundswithSubLine = PaymentsandRefunds
                If RelatedSubProductLines.Length > 0 Then
                    SubstringArr = Split(RelatedSubProductLines, ",")
                    For ctr = 0 To SubstringArr.Length - 1
                        objOrderDetail = Container.FindObject("OrderLineNumber", CInt(SubstringArr(ctr)))
                        _PaymentsandRefundswithSubLine += objOrderDetail.PaymentsandRefunds
                    Next
                End If
                Return _PaymentsandRefundswithSubLine
            End Get
        End Property

        Public Overrides ReadOnly Property PaymentsRefundsandTransferswithSubLine() As Decimal
            Get
                _PaymentsRefundsandTransferswithSubLine = 0.0
                Dim RelatedSubProductLines As String = GetRelatedSubProductLines()
                Dim SubstringArr() As String
                Dim ctr As Integer
                Dim objOrderDetail As IOrderDetail
                _PaymentsRefundsandTransferswithSubLine = PaymentsRefundsandTransfers
                If RelatedSubProductLines.Length > 0 Then
                    SubstringArr = Split(RelatedSubProductLines, ",")
                    For ctr = 0 To SubstringArr.Length - 1
                        objOrderDetail = Container.FindObject("OrderLineNumber", CInt(SubstringArr(ctr)))
                        _PaymentsRefundsandTransferswithSubLine += objOrderDetail.PaymentsRefundsandTransfers
                    Next
                End If
                Return _PaymentsRefundsandTransferswithSubLine
            End Get
        End Property


        Public Overrides ReadOnly Property TotalFinalBalancewithSubLine() As Decimal
            Get
                _TotalFinalBalancewithSubLine = 0.0
                Dim RelatedSubProductLines As String = GetRelatedSubProductLines()
                Dim SubstringArr() As String
                Dim ctr As Integer
                Dim objOrderDetail As IOrderDetail
                _TotalFinalBalancewithSubLine = TotalFinalBalance
                If RelatedSubProductLines.Length > 0 Then
                    SubstringArr = Split(RelatedSubProductLines, ",")
                    For ctr = 0 To SubstringArr.Length - 1
                        objOrderDetail = Container.FindObject("OrderLineNumber", CInt(SubstringArr(ctr)))
                        _TotalFinalBalancewithSubLine += objOrderDetail.TotalFinalBalance
                    Next
                End If
                Return _TotalFinalBalancewithSubLine
            End Get
        End Property
        Public Overrides ReadOnly Property TotalAdjustmentWithSublines() As Decimal
            Get
                ' The adjustment shown for this line plus the adjustments of its sub-product
                ' lines.
                Return DisplayAdjustment + (TotalSubProductAdjustment)
            End Get
        End Property
        ''' <summary>
        ''' Returns Total Writeoff value for Order and related Subproduct Line.
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Overrides ReadOnly Property TotalWriteoffsWithSubLine() As Decimal
            Get
                ' The write-off on this line plus the write-offs of its sub-product lines.
                Return (WriteOffAmount + SubProductWriteOff)
            End Get
        End Property

        Public Overrides ReadOnly Property FutureBalancebySchedulewithSubLine() As Decimal
            Get
                _FutureBalancebySchedulewithSubLine = 0.0
                Dim RelatedSubProductLines As String = GetRelatedSubProductLines()
                Dim SubstringArr() As String
                Dim ctr As Integer
                Dim objOrderDetail As IOrderDetail
                _FutureBalancebySchedulewithSubLine = FutureBalancebySchedule
                If RelatedSubProductLines.Length > 0 Then
                    SubstringArr = Split(RelatedSubProductLines, ",")
                    For ctr = 0 To SubstringArr.Length - 1
                        objOrderDetail = Container.FindObject("OrderLineNumber", CInt(SubstringArr(ctr)))
                        _FutureBalancebySchedulewithSubLine += objOrderDetail.FutureBalancebySchedule
                    Next
                End If
                Return _FutureBalancebySchedulewithSubLine
            End Get
        End Property

        Public Overrides ReadOnly Property CurrentBalanceDuebySchedulewithSubLine() As Decimal
            Get
                ' Recomputed on every read. Each part already includes the related sub-product
                ' lines.
                _CurrentBalanceDuebySchedulewithSubLine = TotalFinalBalancewithSubLine + FutureBalancebySchedulewithSubLine
                Return _CurrentBalanceDuebySchedulewithSubLine
            End Get
        End Property

        Private ReadOnly Property IsSingleCopySaleIssue() As Boolean
            Get
                Dim appCode As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("SUB", "RATE", RateCodeString)
                ' A single copy sale needs the SUB subsystem, VOLUME fulfillment, and a SUB/RATE
                ' application code for the rate whose Option1 is "SC".
                If Not CALNENIX.Common.Utilities.StringsEqual(Subsystem, "SUB") OrElse Not CALNENIX.Common.Utilities.StringsEqual(Product.SubscriptionProduct.FulfillmentTypeCodeString, "VOLUME") OrElse appCode Is Nothing OrElse Not CALNENIX.Common.Utilities.StringsEqual(appCode.Option1, "SC") Then
                    Return False
                End If
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Method to chec the ability to change the unit price.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Property CanChangeUnitPrice() As Boolean
            Get
                Return _CanChangeUnitPrice
            End Get
            Set(ByVal value As Boolean)
                _CanChangeUnitPrice = value
            End Set
        End Property


        Private ReadOnly Property CommitInventoryOnPerformaFlag() As Boolean
            Get
                ' The organization unit flag is read once per object and cached. Later changes to
                ' the setting are not seen by this instance.
                If Not _CommitInventoryFlagFetched Then
                    _CommitInventoryOnPerformaFlag = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CommitInventoryFlag
                    _CommitInventoryFlagFetched = True
                End If
                Return _CommitInventoryOnPerformaFlag

            End Get
        End Property
        Private ReadOnly Property CommitMeetingOnPerformaFlag() As Boolean
            Get
                ' Web orders always commit meeting inventory, without reading or caching the
                ' organization unit setting.
                If CALNENIX.Common.Utilities.StringsEqual(OrderMaster.OrderMethodCodeString, "WEB") Then
                    Return True
                End If
                If Not _CommitMeetingFlagFetched Then
                    _CommitMeetingOnPerformaFlag = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).CommitMeetingInventoryFlag
                    _CommitMeetingFlagFetched = True
                End If
                Return _CommitMeetingOnPerformaFlag
            End Get
        End Property

#End Region


    End Class

End Namespace
