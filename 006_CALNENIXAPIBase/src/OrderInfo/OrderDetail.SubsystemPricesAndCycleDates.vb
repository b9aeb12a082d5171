' Prices order lines for the advertising, exhibition, subscription, membership and fund
' subsystems, and recomputes cycle begin and end dates when one of them changes. Every pricing
' path ends in SetCurrencyUnitPrice, which receives a unit price and a taxable (fair market) value
' taken from a price row, a dues schedule or a computed amount. Membership pricing runs
' SetMembershipPrice, then ComputeSchedulePricing, which calls IsSchedulesDefined,
' GetCustomerBasisHistory and one of the schedule lookups. Problems are recorded in the line's
' ValidationIssues under issue keys, and an issue whose stored entry is marked Responded is
' removed again right after it is added. When _OnShipCustomerChange is set and the original
' RateStructure and RateCode values equal the current ones, the existing price or proration is
' kept.
Imports System.Collections.Specialized
Imports System.Web
Imports CALNENIX.API.MembershipInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.API.ExhibitionInfo
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.Generated
Imports SFBulkAPIConnector
Namespace OrderInfo
Partial Public Class OrderDetail
    Inherits Generated.OrderInfo.OrderDetail

    ''' <summary>
    ''' Sets the base price first, then lets a percent-fee or rate-card year price replace it. Only
    ''' the first call can leave the result False, so a failed override still returns True with the
    ''' base price in place.
    ''' </summary>
    Public Overrides Function SetAdvertisingPrice() As Boolean
        Dim success As Boolean = False
        If SetCurrencyUnitPrice(PriceItem.Price, PriceItem.FairMarketValue) Then
            success = True
        End If
        If success Then
            ' The percent-fee flag is checked first, so a percent-fee rate code never reaches
            ' rate-card year pricing.
            If RateCodeItem.PercentFeeFlag Then
                'This is Percent-Fee Advertising Product.
                If GetPercentageFeeBasedPrice() Then
                    success = True
                End If
            ElseIf PriceItem.UseAdvertisingRateCardPricingFlag Then
                If GetRateCardYearPrice() Then
                    success = True
                End If
            End If
        End If
        Return success
    End Function

    ''' <summary>
    ''' Makes two passes over the sibling lines in the container. The first totals the amounts of
    ''' lines whose product is included in the percent fee. The second prices this line from that
    ''' total.
    ''' </summary>
    Public Overrides Function ReCalculateExistingOrderLinePctFee() As Boolean
        Dim TotalAmount As Decimal
        Dim Success As Boolean
        Dim Index As Integer
        Dim Details As IOrderDetails
        Dim PricingItem As IProductPricing
        Dim IssueKey As String = ""
        Success = True
        Details = CType(Me.Container, IOrderDetails)
        Dim Detail As IOrderDetail
        For Each Detail In Details
            With Detail
                If .Product.AdvertisingProduct.IncludeInPercentFeeFlag Then
                    ' Extended amount is unit price × quantity + adjustment − space credit −
                    ' trade-for-service, for example 100 × 2 + 10 − 5 − 0 = 205. This line is
                    ' added too if its own product is flagged.
                    TotalAmount = TotalAmount + .BaseUnitPrice * .OrderQuantity + .BaseAdjustment - .BaseSpaceCreditAmount - .BaseTradeForServiceAmount
                End If
            End With
        Next
        For Index = 0 To Details.Count - 1
            With Details(Index)
                ' Skips this line itself. The price row comes from the other line's product but
                ' uses this line's rate structure, rate code, order date and currency. Every match
                ' sets this line's price, so the last match in collection order decides the
                ' result.
                If OrderLineNumber <> .OrderLineNumber AndAlso RateCodeItem.PercentFeeFlag Then
                    IssueKey = PricingNotFoundIssue.GetKey(Me)
                    PricingItem = .Product.PricingList.GetPrice(RateStructureString, RateCodeString, OrderDate, CurrencyCode, False)
                    If PricingItem Is Nothing Then
                        Me.ValidationIssues.Add(New PricingNotFoundIssue(Me, Product.ShortName, OrderDate))
                        ' Re-adding an issue whose stored entry is already marked Responded
                        ' removes it, so only unanswered pricing issues stay on the line.
                        If Me.ValidationIssues.Item(IssueKey).Responded Then
                            Me.ValidationIssues.Remove(IssueKey)
                        End If
                        Success = False
                    Else
                        If Me.ValidationIssues.Contains(IssueKey) Then
                            Me.ValidationIssues.Remove(IssueKey)
                        End If
                        ' Flat price plus a percentage of the total, used as both price and
                        ' taxable value. For example, 50 + 205 × 10 / 100 = 70.5.
                        Dim LineAmount As Decimal = PricingItem.Price + TotalAmount * PricingItem.PricePercent / 100
                        If Not SetCurrencyUnitPrice(LineAmount, LineAmount) Then
                            Success = False
                        End If
                    End If
                End If
            End With
        Next
        Return Success
    End Function

    ''' <summary>
    ''' Picks the rate-card year code from the line's advertising detail first, then the advertising
    ''' contract, then the order master. It then takes the first price row in list order that
    ''' matches the rate code, rate structure and order currency and whose year range covers that
    ''' code.
    ''' </summary>
    Private Function GetRateCardYearPrice() As Boolean
        Dim success As Boolean = False
        Dim YearCodeString As String = ""
        If OrderAdvertisingDetail IsNot Nothing AndAlso OrderAdvertisingDetail.AdvertisingRateCardYearCodeString.Length > 0 Then
            YearCodeString = OrderAdvertisingDetail.AdvertisingRateCardYearCodeString

        ElseIf OrderMaster.AdvertisingContract IsNot Nothing AndAlso OrderMaster.AdvertisingContract.RateCardYearCodeString.Length > 0 Then
            YearCodeString = OrderMaster.AdvertisingContract.RateCardYearCodeString
        ElseIf OrderMaster.AdvertisingRateCardYearCodeString.Length > 0 Then
            YearCodeString = OrderMaster.AdvertisingRateCardYearCodeString
        End If
        If YearCodeString.Length > 0 Then
            Dim YearCodeInt As Integer = 0
            ' Integer.Parse throws on a code that is not numeric, so a year code must be digits.
            YearCodeInt = Integer.Parse(YearCodeString)
            For Each PricingRateItem As IProductPricing In Product.PricingList
                If StringsEqual(RateCodeString, PricingRateItem.RateCodeString) AndAlso StringsEqual(RateStructureString, PricingRateItem.RateStructureString) _
                        AndAlso StringsEqual(OrderMaster.CurrencyCodeString, PricingRateItem.CurrencyCodeString) Then
                    ' A row with an empty begin year never matches. An empty end year leaves the
                    ' range open, so year code 5 matches a row with begin 3 and no end.
                    If PricingRateItem.AdvertisingRateCardBeginYearCode.Length > 0 AndAlso YearCodeInt >= Integer.Parse(PricingRateItem.AdvertisingRateCardBeginYearCode) Then
                        'BeginYear  is set in PriceItem and PriceItem.BeginYear <= Me.YearCode 
                        'check for EndYear if present check if PriceItem.EndYear >= Me.YearCode
                        If StringsEqual(PricingRateItem.AdvertisingRateCardEndYearCode, "") OrElse _
                                YearCodeInt <= Integer.Parse(PricingRateItem.AdvertisingRateCardEndYearCode) Then
                            ' The base fields are assigned before SetCurrencyUnitPrice runs, so
                            ' they keep these values even if that call fails and the loop exits
                            ' with False.
                            BaseUnitPrice = PricingRateItem.Price
                            BaseUnitPriceTaxable = PricingRateItem.FairMarketValue
                            PriceBeginDate = PricingRateItem.PriceBeginDate
                            PricingCurrencyCode = PricingRateItem.CurrencyCodeString
                            If Not SetCurrencyUnitPrice(PricingRateItem.Price, PricingRateItem.FairMarketValue) Then
                                Exit For
                            End If
                            success = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        Return success

    End Function

    ''' <summary>
    ''' Acts only on the XBT subsystem, and any other subsystem returns True with no change. For
    ''' booths priced per square unit, the unit rate is multiplied by the booth's square units and
    ''' rounded in the line's currency, for example 12.5 × 100 = 1250, used as both price and
    ''' taxable value.
    ''' </summary>
    Public Overrides Function SetExhibitionPrice() As Boolean
        Dim Success As Boolean = True
        If StringsEqual(Subsystem, "XBT") Then
            If ProductTypeCodeString = "BOOTH" AndAlso StringsEqual(Product.ExhibitionProduct.BoothPricingCodeString, "SQUNIT") Then
                ' A missing booth, zero square units or a zero length or width leaves the price
                ' unset while still returning True.
                If Productbooth IsNot Nothing AndAlso Productbooth.SquareUnits > 0 AndAlso Productbooth.Length <> 0 AndAlso Productbooth.Width <> 0 Then
                    Dim price As Decimal = Round(PriceItem.Price * Productbooth.SquareUnits, CurrencyCode)
                    If Not SetCurrencyUnitPrice(price, price) Then
                        Success = False
                    End If
                End If
            Else
                If Not SetCurrencyUnitPrice(PriceItem.Price, PriceItem.FairMarketValue) Then
                    Success = False
                End If
            End If
        End If
        Return Success
    End Function


    ''' <summary>
    ''' When proration is required and flagged, the amount is prorated instead of taken straight
    ''' from the price row. Under a ship-customer change, this happens only if the rate structure or
    ''' rate code differs from its original value.
    ''' </summary>
    Public Overrides Function SetSubscriptionPrice() As Boolean
        Dim success As Boolean = True

        If IsProrationRequired AndAlso ProrateFlag Then
            ' Without a valid issue definition there is nothing to prorate against, so the result
            ' is False and the price is left unchanged.
            If Not IsIssueDefinitionValid Then
                success = False
            Else
                If _OnShipCustomerChange Then
                    If Not StringsEqual(CType(GetOriginalPropertyValue("RateStructure"), String), RateStructureString) _
                            OrElse Not StringsEqual(CType(GetOriginalPropertyValue("RateCode"), String), RateCodeString) Then
                        Me.ProRateAmount()
                        ProrateFlag = True
                    End If
                Else
                    Me.ProRateAmount()
                    ProrateFlag = True
                End If
            End If
        Else
            ' New and freshly loaded lines that take this branch have their proration flag
            ' cleared.
            If Me.ObjectState = Enumerations.BusinessObjectState.Created OrElse Me.ObjectState = Enumerations.BusinessObjectState.Loaded Then
                ProrateFlag = False
            End If
            ' A ship-customer change with an unchanged rate structure and rate code keeps the
            ' current price and returns True before repricing.
            If _OnShipCustomerChange Then
                If StringsEqual(CType(GetOriginalPropertyValue("RateStructure"), String), RateStructureString) Then
                    If StringsEqual(CType(GetOriginalPropertyValue("RateCode"), String), RateCodeString) Then
                        Return success
                    End If
                End If
            End If
            If Not SetCurrencyUnitPrice(PriceItem.Price, PriceItem.FairMarketValue) Then
                success = False
            End If
        End If
        Return success
    End Function

    ''' <summary>
    ''' Derives a basis value from the customer's basis history and prices the line from the first
    ''' active dues schedule. SCHEDULE uses the matched bracket's flat dues. COMMISSION adds a
    ''' percentage of the basis, either from one bracket or summed across tiers when the bracket is
    ''' cumulative.
    ''' </summary>
    Public Overrides Function ComputeSchedulePricing() As Boolean
        Dim BaseFee As Boolean = False
        Dim BasisValue As Decimal = 0
        Dim DuesAmount As Decimal = 0
        Dim Notfound As IMembershipDuesScheduleDetail = Nothing
        Dim History As ICustomerBasisHistory = Nothing
        Dim NotFound2 As ScheduleNotFoundIssue = Nothing
        Dim DetailKey As String = String.Empty
        Dim PriceSchedule As IMembershipDuesSchedule = Nothing

        ' IsSchedulesDefined records a schedule issue when there is no usable schedule. A missing
        ' basis history also ends here with False.
        If Not IsSchedulesDefined() Then Return False
        PriceSchedule = PriceItem.Schedules.Item(0)
        History = GetCustomerBasisHistory()
        If History Is Nothing Then Return False
        If StringsEqual(History.BasisTypeCodeString, "VALUE") Then
            BasisValue = History.BasisValue
        Else
            ' Non-VALUE bases count month boundaries from the basis date to the cycle begin date,
            ' for example 14 when fourteen month boundaries lie between them. A basis date after
            ' the cycle begin gives a negative value, which is clamped to 0 below.
            BasisValue = DateDiff(DateInterval.Month, History.BasisDate, CycleBeginDate)
        End If
        If BasisValue < 0 Then BasisValue = 0
        Dim ApproachCodeString As String = PriceSchedule.ScheduleApproachCodeString
        ' Any approach code other than SCHEDULE or COMMISSION sets no price and returns False.
        If ApproachCodeString = "SCHEDULE" Then
            Notfound = GetScheduleDetailForBasisValue(BasisValue)
            If Notfound IsNot Nothing Then
                BaseFee = SetCurrencyUnitPrice(Notfound.DuesAmount, Notfound.DuesAmount)
            End If
        ElseIf ApproachCodeString = "COMMISSION" Then
            Notfound = GetScheduleDetailForBasisValue(BasisValue)
            If Notfound IsNot Nothing Then
                If Not Notfound.CumulativeFlag Then
                    ' For example, dues 100 with 2 percent on a basis of 5000 gives 100 + 5000 ×
                    ' 0.02 = 200.
                    DuesAmount = Notfound.DuesAmount + BasisValue * (Notfound.Percentage / 100)
                    BaseFee = SetCurrencyUnitPrice(DuesAmount, DuesAmount)
                Else
                    DuesAmount = GetCumalativePriceForBasisValue(BasisValue)
                    BaseFee = SetCurrencyUnitPrice(DuesAmount, DuesAmount)
                End If

            End If
        End If
        If BaseFee Then
            If Me.ValidationIssues.Contains(DetailKey) Then
                Me.ValidationIssues.Remove(DetailKey)
            End If
        End If
        Return BaseFee
    End Function

    ''' <summary>
    ''' Tiered pricing over the schedule details in collection order. Each tier starting below the
    ''' basis value adds its flat dues plus its percentage of the tier width (its BasisTo − the
    ''' previous BasisTo). The tier that contains the value adds its dues plus its percentage of the
    ''' remainder, and the loop stops there.
    ''' </summary>
    Private Function GetCumalativePriceForBasisValue(ByVal BasisValue As Decimal) As Decimal
        Dim DuesAmount As Decimal = 0
        Dim tmpPrevBasisTo As Decimal = 0
        Dim tmpBasisValue As Decimal = BasisValue
        Dim detail As IMembershipDuesScheduleDetail = Nothing
        Dim details As IMembershipDuesScheduleDetails
        Dim NotFound2 As ScheduleNotFoundIssue = Nothing

        ' Clears any earlier schedule issue so that only the result of this run can raise one.
        Dim DetailKey As String = ScheduleNotFoundIssue.GetKey(Me)
        If Me.ValidationIssues.Contains(DetailKey) = True Then
            Me.ValidationIssues.Remove(DetailKey)
        End If
        details = PriceItem.Schedules.Item(0).Details
        For Each detail In details
            ' For example, with tiers 0–1000 (dues 0, 5%) and 1000–5000 (dues 10, 2%) and a value
            ' of 3000, the first tier adds 1000 × 0.05 = 50 and the second adds 10 + 2000 × 0.02 =
            ' 50, for 100 in total. A value of 0 matches no tier starting at 0, so it yields 0.
            If detail.BasisFrom < BasisValue Then
                If tmpBasisValue > 0 AndAlso detail.BasisTo >= BasisValue Then
                    DuesAmount += detail.DuesAmount + tmpBasisValue * (detail.Percentage / 100)
                    Exit For
                Else
                    DuesAmount += detail.DuesAmount + (detail.BasisTo - tmpPrevBasisTo) * (detail.Percentage / 100)
                End If
            End If
            tmpPrevBasisTo = detail.BasisTo
            tmpBasisValue = BasisValue - detail.BasisTo
        Next
        ' A negative total is recorded as a schedule-details-not-found issue, but the negative
        ' amount is still returned.
        If DuesAmount < 0 Then
            NotFound2 = New ScheduleNotFoundIssue(Me, Product.ShortName)
            NotFound2.ScheduleDetailsNotFound = True
            NotFound2.ProductName = Me.Product.ShortName
            Me.ValidationIssues.Add(NotFound2)
            If Me.ValidationIssues.Item(DetailKey).Responded Then
                Me.ValidationIssues.Remove(DetailKey)
            End If
        End If
        Return DuesAmount
    End Function
    ''' <summary>
    ''' Returns the first detail of the first schedule whose inclusive BasisFrom–BasisTo range holds
    ''' the value, so a shared boundary such as 1000 goes to the earlier tier. It records that
    ''' detail's BasisFrom and ScheduleId on the line.
    ''' </summary>
    Public Overrides Function GetScheduleDetailForBasisValue(ByVal BasisValue As Decimal) As IMembershipDuesScheduleDetail
        Dim Found As Boolean
        Dim Notfound As IMembershipDuesScheduleDetail = Nothing
        Dim details As IMembershipDuesScheduleDetails
        Dim NotFound2 As ScheduleNotFoundIssue = Nothing

        Notfound = Nothing
        details = PriceItem.Schedules.Item(0).Details
        For Each Notfound In details
            If Notfound.BasisFrom <= BasisValue AndAlso Notfound.BasisTo >= BasisValue Then
                Found = True
                Exit For
            End If
        Next
        ' The schedule issue is asserted with Not Found as its condition. Without a match, the
        ' loop variable still holds the last detail, so Nothing is returned explicitly.
        ScheduleNotFoundIssue.Assert(Me, Not Found, Product.ShortName)
        If Not Found Then Return Nothing
        DuesScheduleBasisFrom = Notfound.BasisFrom
        DuesScheduleId = Notfound.ScheduleId
        ' Flags the line when it has associate class products, which is done only after a
        ' successful match.
        If AssociateClassProducts.Count > 0 Then
            Me.IsAssociateClassProductExists = True
        End If
        Return Notfound
    End Function

    ''' <summary>
    ''' Despite its name, AtLeastOneFailed is True only when the first schedule exists, is active
    ''' and has at least one detail. Later schedules are never examined.
    ''' </summary>
    Private Function IsSchedulesDefined() As Boolean
        Dim AtLeastOneFailed As Boolean
        Dim NotFound As IMembershipDuesSchedule = Nothing
        Dim details As IMembershipDuesScheduleDetails = Nothing
        Dim detail As IMembershipDuesScheduleDetail = Nothing
        Dim schedules As IMembershipDuesSchedules = Nothing

        schedules = PriceItem.Schedules
        AtLeastOneFailed = schedules IsNot Nothing AndAlso schedules.Count > 0 AndAlso schedules.Item(0).ActiveFlag
        If AtLeastOneFailed Then
            NotFound = schedules.Item(0)
            details = NotFound.Details
            AtLeastOneFailed = details IsNot Nothing AndAlso details.Count > 0
        End If
        ScheduleNotFoundIssue.Assert(Me, Not AtLeastOneFailed, Product.ShortName)
        Return AtLeastOneFailed
    End Function

    ''' <summary>
    ''' Finds the ship customer's first basis history whose category and type match the first
    ''' schedule. The history must start no later than the cycle window allows and must end on or
    ''' after the cycle begin, or have no end date.
    ''' </summary>
    Public Overrides Function GetCustomerBasisHistory() As CALNENIX.API.CustomerInfo.ICustomerBasisHistory

        Dim Found As Boolean = False
        Dim NotFound As ICustomerBasisHistory = Nothing
        ' A price row without a schedule id has no schedule to match against, so no history is
        ' looked up and no issue is raised.
        If PriceItem.ScheduleId.Length = 0 Then
            Return Nothing
        End If
        Dim schedule As IMembershipDuesSchedule = PriceItem.Schedules.Item(0)
        For Each NotFound In ShipCustomer.BasisHistories
            If NotFound.BasisCategoryCodeString = schedule.BasisCategoryCodeString AndAlso NotFound.BasisTypeCodeString = schedule.BasisTypeCodeString Then
                If NotFound.StartDate <= CycleBeginDate OrElse (NotFound.StartDate > CycleBeginDate AndAlso NotFound.StartDate <= CycleEndDate) Then
                    ' An unset EndDate equals the default Date value and is treated as open-ended.
                    If NotFound.EndDate >= CycleBeginDate OrElse NotFound.EndDate = Nothing Then
                        Found = True
                        Exit For
                    End If
                End If
            End If
        Next
        BasisHistoryNotFoundForCustomerIssue.Assert(Not Found, Me, ShipCustomer.LabelName)
        If Not Found Then Return Nothing
        Return NotFound
    End Function

    ''' <summary>
    ''' Records the price begin date, currency and schedule id, prices the line either from a dues
    ''' schedule or from the price row, and then handles proration. Both pricing routes continue at
    ''' setProrationData, except when schedule pricing fails.
    ''' </summary>
    Public Overrides Function SetMembershipPrice() As Boolean
        PriceBeginDate = PriceItem.PriceBeginDate
        PricingCurrencyCode = PriceItem.CurrencyCodeString
        DuesScheduleId = PriceItem.ScheduleId

        ' Schedule pricing needs the schedule flag, a schedule id and a ship customer, and
        ' anything else uses the price row.
        If PriceItem.UseScheduleFlag AndAlso PriceItem.ScheduleId.Length > 0 AndAlso ShipCustomer IsNot Nothing Then
            If Not ComputeSchedulePricing() Then
                Return False
            End If

        Else
            ' A ship-customer change with an unchanged rate keeps the current price but still goes
            ' through the proration step.
            If _OnShipCustomerChange Then
                If StringsEqual(CType(GetOriginalPropertyValue("RateStructure"), String), RateStructureString) Then
                    If StringsEqual(CType(GetOriginalPropertyValue("RateCode"), String), RateCodeString) Then
                        GoTo setProrationData
                    End If
                End If
            End If
            If Not SetCurrencyUnitPrice(PriceItem.Price, PriceItem.FairMarketValue) Then
                Return False
            End If

        End If
setProrationData:
        PriceBeginDate = PriceItem.PriceBeginDate
        PricingCurrencyCode = PriceItem.CurrencyCodeString
        ' Prorates when required and flagged, unless the ship-customer change left the rate
        ' unchanged. A newly created line that takes neither path has its proration flag cleared.
        If IsProrationRequired AndAlso ProrateFlag Then
            If _OnShipCustomerChange Then
                If StringsEqual(CType(GetOriginalPropertyValue("RateStructure"), String), RateStructureString) Then
                    If StringsEqual(CType(GetOriginalPropertyValue("RateCode"), String), RateCodeString) Then
                        GoTo skipProRate
                    End If
                End If
            End If
            Me.ProRateAmount()
        ElseIf Me.ObjectState = Enumerations.BusinessObjectState.Created Then
            ProrateFlag = False
        End If
skipProRate:
        Return True
    End Function

    ''' <summary>
    ''' Copies the advertising contract's rate code onto a master-product line unless the value was
    ''' set by hand. The web rate code is used for internet media and the regular one for other
    ''' media.
    ''' </summary>
    Public Overrides Sub SetRateCodeForAdvertising()

        If _IsValueManuallyChanged = False AndAlso _
            (OrderMaster.AdvertisingContract IsNot Nothing AndAlso Me.Product.MasterProductFlag) Then

            Dim RateCodeString As String
            If AdvertisingMedia.InternetMediaFlag Then
                RateCodeString = OrderMaster.AdvertisingContract.WebRateCodeString
            Else
                RateCodeString = OrderMaster.AdvertisingContract.RateCodeString
            End If

            ' The contract code is assigned only if it is in the rate code's list of allowed
            ' values, so an unlisted code leaves the current code unchanged.
            If Not String.IsNullOrEmpty(RateCodeString) AndAlso RateCode IsNot Nothing AndAlso RateCode.List.Contains(RateCodeString) Then
                RateCode.Code = RateCodeString
            End If
            'if the rate code is not valid for this advertising material then set it to blank
            If RateCodeItem Is Nothing Then
                ' A rate code that resolves to no rate code item is cleared rather than left in
                ' place.
                RateCode.Code = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Payments are allowed only for CASH, PLEDGE and MATCHING_GIFT product types, and a fund
    ''' line's cycle always starts on the order date.
    ''' </summary>
    Public Overrides Sub SetFundValues()
        AllowPaymentFlag = IIf(ProductTypeCodeString = "CASH" OrElse ProductTypeCodeString = "PLEDGE" _
            OrElse ProductTypeCodeString = "MATCHING_GIFT", True, False)
        CycleBeginDate = OrderDate
    End Sub

    ''' <summary>
    ''' Works out the new begin and end dates after CycleBeginDate or CycleEndDate changes, using
    ''' membership, subscription or term-based advertising rules. It then assigns both dates and
    ''' rebuilds the description. It returns False, without assigning the dates, when an issue
    ''' cannot be found or the advertising media is not term-based.
    ''' </summary>
    Private Function ResetBeginEndDatesOnChange(ByVal PropertyName As String, ByVal PropertyValue As Date) As Boolean
        Dim BeginDate As Date
        Dim EndDate As Date
        Dim OliIssueNotFoundIssue As ISubscriptionIssue
        Dim InvalidSubscription As InvalidSubscriptionIssue
        Dim myListDictionary As ListDictionary
        Dim DetailKey As String = InvalidSubscriptionIssue.GetKey(Me)


        Select Case Subsystem
            Case "MBR"
                Dim LinkedMbrLine As Boolean = False
                ' A membership line tied to a different parent line that is also a membership
                ' takes its dates from that parent.
                If OrderLineNumber <> RelatedLineNumber AndAlso _
                        ParentDetail.Subsystem = "MBR" AndAlso Subsystem = "MBR" Then
                    LinkedMbrLine = True
                Else
                    LinkedMbrLine = False
                End If
                If LinkedMbrLine = True Then
                    Select Case PropertyName
                        ' A begin-date change on a linked line ignores the new value and copies
                        ' both dates from the parent. An end-date change keeps this line's begin
                        ' and takes the parent's end.
                        Case "CycleBeginDate"
                            BeginDate = ParentDetail.CycleBeginDate
                            EndDate = ParentDetail.CycleEndDate
                        Case "CycleEndDate"
                            BeginDate = CycleBeginDate
                            EndDate = ParentDetail.CycleEndDate
                    End Select
                Else
                    Select Case PropertyName
                        Case "CycleBeginDate"
                            BeginDate = PropertyValue
                            EndDate = ComputeMembershipEndDate()
                            ' InitialBeginDate is set only for lines with no original order
                            ' number.
                            If OriginalOrderNumber.Length = 0 Then
                                InitialBeginDate = BeginDate
                            End If
                        Case "CycleEndDate"
                            BeginDate = CycleBeginDate
                            ' ActualMembershipEndDate keeps the end date from before this change.
                            ActualMembershipEndDate = CycleEndDate
                            EndDate = PropertyValue
                        Case Else
                    End Select
                End If

                ' The grace date is the end date plus GraceUnits months, for example three months
                ' later for 3 units. With 0 units it equals the end date.
                GraceDate = IIf(RateCodeItem.GraceUnits = 0, EndDate, _
                    Format(DateAdd("m", RateCodeItem.GraceUnits, EndDate), "short date"))

            Case "SUB"
                BeginDate = CycleBeginDate
                EndDate = CycleEndDate
                ' The subscription start issue is the issue whose date exactly equals the new
                ' begin date. The end issue is found by issue count, by volume, or as the same
                ' issue for a single-copy sale.
                If PropertyName = "CycleBeginDate" Then
                    BeginDate = PropertyValue
                    OliIssueNotFoundIssue = CType(CType(Product.SubscriptionProduct.Issues, IBusinessObjectCollection).FindObject("IssueDate", BeginDate), ISubscriptionIssue)
                    If OliIssueNotFoundIssue IsNot Nothing Then StartIssue = OliIssueNotFoundIssue.IssueSeq
                    StartSupplement = 0
                    If OliIssueNotFoundIssue IsNot Nothing Then
                        If IsSingleCopySaleIssue Then
                            EndIssue = OliIssueNotFoundIssue.IssueSeq
                            EndSupplement = 0
                            EndDate = GetSingleCopySaleEndIssueDate(OliIssueNotFoundIssue)
                        Else
                            If Product.SubscriptionProduct.IsVolumeBased Then
                                ' For example, a start in volume 4 with 3 units ends in volume 6,
                                ' on that volume's end issue.
                                Dim EndVolume As Integer = OliIssueNotFoundIssue.Volume + RateCodeItem.NumberOfUnits - 1
                                OliIssueNotFoundIssue = GetEndIssueForVolume(EndVolume)
                                If OliIssueNotFoundIssue IsNot Nothing Then
                                    EndIssue = OliIssueNotFoundIssue.IssueSeq
                                    EndSupplement = 0
                                    EndDate = OliIssueNotFoundIssue.IssueEndDate
                                End If
                            Else
                                ' For example, start issue 10 with 12 units ends at issue 21, and
                                ' the end date is the day before issue 22. If issue 22 does not
                                ' exist, the lookup result is Nothing and the invalid-subscription
                                ' issue below is raised.
                                EndIssue = OliIssueNotFoundIssue.IssueSeq + RateCodeItem.NumberOfUnits - 1
                                EndSupplement = 0
                                myListDictionary = New ListDictionary
                                myListDictionary.Add("IssueSeq", EndIssue + 1)
                                myListDictionary.Add("SupplementSeq", 0L)
                                OliIssueNotFoundIssue = CType(CType(Product.SubscriptionProduct.Issues, IBusinessObjectCollection).FindObject(myListDictionary), ISubscriptionIssue)
                                If OliIssueNotFoundIssue IsNot Nothing Then
                                    EndDate = DateAdd("d", -1, OliIssueNotFoundIssue.IssueDate)
                                End If
                            End If
                        End If
                    End If
                    If OliIssueNotFoundIssue Is Nothing Then
                        InvalidSubscription = New InvalidSubscriptionIssue(Me)
                        InvalidSubscription.ProductName = Product.ShortName

                        InvalidSubscription.IssueNotFoundForSelectedDate = True
                        Me.ValidationIssues.Add(InvalidSubscription)
                        If Me.ValidationIssues.Item(DetailKey).Responded Then
                            Me.ValidationIssues.Remove(DetailKey)
                        End If
                        Return False
                    End If
                Else
                    ' A new end date must fall on the day before some issue date. The end issue is
                    ' the issue just before it.
                    EndDate = PropertyValue
                    OliIssueNotFoundIssue = CType(CType(Product.SubscriptionProduct.Issues, IBusinessObjectCollection).FindObject("IssueDate", DateAdd(DateInterval.Day, 1, EndDate)), ISubscriptionIssue)
                    If OliIssueNotFoundIssue Is Nothing Then
                        Dim oInvalidSubIssue As New InvalidSubscriptionIssue(Me)
                        oInvalidSubIssue.ProductName = Product.ShortName
                        oInvalidSubIssue.IssueNotFoundForSelectedDate = True
                        Me.ValidationIssues.Add(oInvalidSubIssue)
                        If Me.ValidationIssues.Item(DetailKey).Responded Then
                            Me.ValidationIssues.Remove(DetailKey)
                        End If
                        Return False
                    End If
                    EndIssue = OliIssueNotFoundIssue.IssueSeq - 1
                    EndSupplement = 0
                    If RateCodeItem.GraceUnits > 0 Then
                        ' With grace units, the issue that many issues after the end must exist,
                        ' or the end issues cannot be determined.
                        OliIssueNotFoundIssue = CType(CType(Product.SubscriptionProduct.Issues, IBusinessObjectCollection).FindObject("IssueSeq", EndIssue + RateCodeItem.GraceUnits), ISubscriptionIssue)
                        If OliIssueNotFoundIssue Is Nothing Then
                            If Me.ValidationIssues.Contains(DetailKey) = False Then
                                Dim oInvalidSubIssue As New InvalidSubscriptionIssue(Me)
                                oInvalidSubIssue.ProductName = Product.ShortName
                                oInvalidSubIssue.EndIssuesCannotBeDetermined = True
                                Me.ValidationIssues.Add(oInvalidSubIssue)
                                If Me.ValidationIssues.Item(DetailKey).Responded Then
                                    Me.ValidationIssues.Remove(DetailKey)
                                End If
                            End If
                            Return False
                        Else
                            If Me.ValidationIssues.Contains(DetailKey) Then
                                Me.ValidationIssues.Remove(DetailKey)
                            End If
                        End If
                    End If

                    ' CycleEndDate still holds its value from before this change, so the grace date
                    ' is taken from the new end date.
                    GraceDate = CType(CType(EndDate.AddMonths(RateCodeItem.GraceUnits).ToShortDateString, DateTime), Date)
                End If

            Case "ADV"
                ' Only term-based media on a master product get new dates, and other advertising
                ' lines return False.
                If StringsEqual(AdvertisingMedia.MediaTypeCodeString, "TERM_BASED") AndAlso Product.MasterProductFlag Then

                    Select Case PropertyName
                        Case "CycleBeginDate"
                            BeginDate = PropertyValue
                            EndDate = CycleEndDate
                            ' All four material due dates are set the same number of days before
                            ' the new begin date, for example 14 days earlier when
                            ' DaysBeforeStartWebAdMaterialDue is 14.
                            OrderAdvertisingDetail.ArtDueDate = DateAdd(DateInterval.Day, 0 - AdvertisingMedia.DaysBeforeStartWebAdMaterialDue, BeginDate)
                            OrderAdvertisingDetail.CopyDueDate = DateAdd(DateInterval.Day, 0 - AdvertisingMedia.DaysBeforeStartWebAdMaterialDue, BeginDate)
                            OrderAdvertisingDetail.CameraReadyDueDate = DateAdd(DateInterval.Day, 0 - AdvertisingMedia.DaysBeforeStartWebAdMaterialDue, BeginDate)
                            OrderAdvertisingDetail.DigitalFileDueDate = DateAdd(DateInterval.Day, 0 - AdvertisingMedia.DaysBeforeStartWebAdMaterialDue, BeginDate)

                            ' AvailableToInvoiceDate may be read-only, so the flag is lifted for
                            ' the assignment and then restored to its saved value.
                            Dim savedReadOnly As Boolean = CType(OrderAdvertisingDetail, IBusinessObject).ReadOnly("AvailableToInvoiceDate")
                            CType(OrderAdvertisingDetail, IBusinessObject).ReadOnly("AvailableToInvoiceDate") = False
                            OrderAdvertisingDetail.AvailableToInvoiceDate = BeginDate

                            CType(OrderAdvertisingDetail, IBusinessObject).ReadOnly("AvailableToInvoiceDate") = savedReadOnly
                            ' AdDate is set only while AllowAdDateSet is True, and the flag is
                            ' closed again right away.
                            OrderAdvertisingDetail.AllowAdDateSet = True
                            OrderAdvertisingDetail.AdDate = BeginDate
                            OrderAdvertisingDetail.AllowAdDateSet = False

                            ' A line marked A that starts after the order date and has no invoice
                            ' goes back to status N.
                            If BeginDate > OrderDate _
                                    AndAlso StringsEqual(FulfillStatusCodeString, "A") AndAlso InvoiceNumber.Length = 0 Then
                                FulfillStatusCode.Code = "N"

                            End If
                        Case "CycleEndDate"
                            BeginDate = CycleBeginDate
                            EndDate = PropertyValue
                        Case Else

                    End Select
                Else
                    Return False
                End If
        End Select
        CycleBeginDate = BeginDate
        CycleEndDate = EndDate
        If StringsEqual(Subsystem, "ADV") Then
            Description = BuildADVDescription()
        Else
            ' Lines of type IC never turn on proration from the rate code's prorate flag.
            If Not StringsEqual(LineTypeCodeString, "IC") Then
                If RateCodeItem.ProrateAmountFlag Then
                    ProrateFlag = True
                    IsProrationRequired = True
                End If
            End If
            ' Non-advertising descriptions take the form "parent product - short name begin to
            ' end".
            Description = ParentProduct & " - " & Product.ShortName & " " & CType(CycleBeginDate, String) & " to " & CType(CycleEndDate, String)
        End If
        Return True
    End Function
End Class
End Namespace
