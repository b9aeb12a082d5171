' Extends the generated order line with coupon pricing, meeting-room conflict checks, write-offs
' and revenue adjustments. ApplyCouponAmount turns the line's coupon into base and actual coupon
' amounts from its prices, discounts and quantity. ValidateRoomBlocking compares this line's room
' booking with those on the other lines of the same order master and records one room-blocked
' issue on the first conflict. WriteOffGeneric hands write-offs to OrderBalanceWriteoff.
' CreateWriteoffReversal and the CurrentAdjustmentAmount setter both end up calling it. Setting
' TypeOfAdjustment sets the comments and then the amount, and assigning the amount posts at once,
' so the order of these assignments matters.
Imports System.ComponentModel
Imports System.Text
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Base.MeetingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.MeetingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.PaymentInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Interfaces

Namespace OrderInfo

    Partial Public Class OrderDetail 'Concrete class

        Inherits CALNENIX.API.Generated.OrderInfo.OrderDetail 'Concrete class

#Region "Private Declarations"

#End Region

#Region "Base Class Property Overrides And other methods"
        ''' <summary>
        ''' Sets BaseCouponAmount and ActualCouponAmount from Coupon's value rule. CouponToApply is
        ''' only tested for being empty; the rule and values come from Coupon. When the relevant
        ''' unit price is zero or less, that amount keeps the value it already had.
        ''' </summary>
        Public Overrides Sub ApplyCouponAmount(CouponToApply As String)

            Dim tmpBaseCouponAmount As Decimal

            Dim tmpActualCouponAmount As Decimal
            ' The caller's PreventRecursion value is saved and restored on both exit paths, so
            ' nested calls leave the flag as they found it while the amount properties below are
            ' written.
            Dim recursion As Boolean = PreventRecursion
            PreventRecursion = True
            SetReadOnlyPropertyForAmounts(False)
            ' An empty coupon clears both coupon amounts and leaves the discounts untouched.
            If CouponToApply.Length = 0 Then
                BaseCouponAmount = 0
                ActualCouponAmount = 0
                PreventRecursion = recursion
                Exit Sub
            End If
            ' Discounts are zeroed before any coupon math, so the formulas below work on the
            ' undiscounted unit price.
            If IsSkipDiscountWhenCouponApplied Then
                AgencyUnitDiscount = 0
                BaseUnitDiscount = 0
                ActualAgencyUnitDiscount = 0
                ActualUnitDiscount = 0
                ProductDiscountId = ""
            End If
            Dim couponPercent As Decimal
            ' Only AMOUNT, PERCENTAGE and NONE are handled. Any other rule code leaves both coupon
            ' amounts as they were.
            Select Case Coupon.ValueRuleCodeString
                Case "AMOUNT"
                    'set amount for coupon using unit price 
                    If BaseUnitPrice > 0 Then
                        'Calculate Coupon without discount
                        If ((BaseUnitPrice - BaseUnitDiscount - AgencyUnitDiscount) * OrderQuantity -
                            Coupon.ValueAmount < 0) Then
                            ' The coupon is capped at the discounted line total. With price 10,
                            ' discounts 2 and 0, and quantity 3, the total is 24: a coupon of 30
                            ' becomes 24, while a coupon of 5 stays 5.
                            BaseCouponAmount = (BaseUnitPrice - (BaseUnitDiscount + AgencyUnitDiscount)) * OrderQuantity
                        Else
                            BaseCouponAmount = Coupon.ValueAmount
                        End If

                        ' The actual amount is the base amount converted with Xrate and rounded in
                        ' the line's currency.
                        ActualCouponAmount =
                            Currency.Round(BaseCouponAmount * Xrate, CurrencyCode)
                    End If

                Case "PERCENTAGE"
                    'calculate discount percent (without adjustment) base on unit price

                    'Calculate coupon with advanced write off
                    If BaseUnitPrice > 0 Then
                        ' ValuePercent is a whole-number percent that is divided by 100 below, so
                        ' 10 means ten percent.
                        couponPercent = Convert.ToDecimal(Coupon.ValuePercent)

                        'Calculate Coupon without discount
                        tmpBaseCouponAmount = (BaseUnitPrice - BaseUnitDiscount - AgencyUnitDiscount) +
                                              ((BaseAdjustment + BaseTradeForServiceAmount)/OrderQuantity)

                        ' The per-unit base is net price plus adjustment and trade-for-service
                        ' spread over the quantity. With price 100, discount 10, adjustment -30
                        ' and quantity 3, that is 90 - 10 = 80. With Xrate 1.5 and 10 percent, it
                        ' becomes 12 after rounding in the line currency.
                        tmpBaseCouponAmount =
                            Currency.Round((tmpBaseCouponAmount*Xrate*couponPercent)/100, CurrencyCode)

                        'Convert base coupon amount back to the organization currency
                        tmpBaseCouponAmount =
                            Currency.Round(tmpBaseCouponAmount/Xrate,
                                           CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).CurrencyCodeString)
                        ' The per-unit figure has been converted back and rounded in the
                        ' organization's currency (12 / 1.5 = 8). Multiplying by quantity
                        ' afterwards makes the total an exact multiple of the rounded unit value
                        ' (8 * 3 = 24).
                        BaseCouponAmount = tmpBaseCouponAmount
                        BaseCouponAmount = BaseCouponAmount*OrderQuantity
                    End If

                    'Calculate coupon with actual unit price
                    If ActualUnitPrice > 0 Then
                        couponPercent = Convert.ToDecimal(Coupon.ValuePercent)

                        'Calculate Coupon without discount
                        tmpActualCouponAmount = (ActualUnitPrice - ActualUnitDiscount - ActualAgencyUnitDiscount) +
                                                ((ActualAdjustment + ActualTradeForServiceAmount)/OrderQuantity)

                        ' The actual coupon is worked from the actual prices directly in the line
                        ' currency, without Xrate, and is rounded per unit.
                        tmpActualCouponAmount = (tmpActualCouponAmount*couponPercent)/100

                        'round to the currency 
                        tmpActualCouponAmount = Currency.Round(tmpActualCouponAmount, CurrencyCode)
                        ActualCouponAmount = tmpActualCouponAmount
                    End If
                Case "NONE"
                    ' For the NONE rule, amounts are cleared only when an original CouponCode
                    ' exists and differs from the current one. Only positive amounts are reset;
                    ' zero or negative values are left alone.
                    Dim previousCouponCode As Object = GetOriginalPropertyValue("CouponCode")
                    If (previousCouponCode IsNot Nothing) AndAlso Not Equals(previousCouponCode.ToString, CouponCode.ToString) Then
                        If BaseCouponAmount > 0 Then
                            BaseCouponAmount = 0
                        End If
                        If ActualCouponAmount > 0 Then
                            ActualCouponAmount = 0
                        End If
                    End If
            End Select
            ' Restores the flag saved on entry.
            PreventRecursion = recursion
        End Sub
#End Region

#Region "Private Methods"

        ''' <summary>
        ''' Runs the request through App.GetData and returns the unpacked DataSet.
        ''' </summary>
        Private Function ReturnDataTableQuery(pSelectRequest As BaseRequest) As DataSet
            Dim tmpRequestSet As New RequestSet
            Dim tmpResultSet As IResultSet
            Dim tmpDataSet As DataSet

            tmpResultSet = App.GetData(pSelectRequest)
            tmpDataSet = tmpResultSet.Unpack

            Return tmpDataSet

        End Function

#End Region

#Region "Room Blocking Methods"
        ''' <summary>
        ''' Returns False as soon as another room-reservation line on the same order books the same
        ''' customer, sub-customer and room in an overlapping window. Otherwise the result comes
        ''' from the first schedule's own room-assignment check.
        ''' </summary>
        Public Overrides Function ValidateRoomBlocking() As Boolean
            Dim tmpOrderDetail As OrderDetail
            Dim tmpMeetingRoomSchedules As IMeetingRoomScheduleMasters
            Dim tmpMeetingRoomSchedule As IMeetingRoomScheduleMaster
            Dim tmpRoomAlreadyBlockedIssue As CALNENIX.API.Base.MeetingInfo.RoomAlreadyBlockedIssue
            Dim roomAlreadyBlockedIssueKey As String = String.Empty 'cache a key value

            Dim tmpIsValid As Boolean = True

            ' Only lines in the FAC subsystem are checked; every other line is reported valid.
            If Not StringsEqual(Subsystem, "FAC") Then Return True

            ' Only the first facility detail and its schedules are examined. If this line has no
            ' schedule, the loop is skipped and True is returned.
            tmpMeetingRoomSchedules = FacilityOrderDetails(0).MeetingRoomScheduleMasters
            If tmpMeetingRoomSchedules.Count > 0 Then
                For Each tmpOrderDetail In OrderMaster.Details
                    ' The line is skipped when compared with itself, matched by order line number.
                    If tmpOrderDetail.OrderLineNumber <> OrderLineNumber Then
                        If StringsEqual(tmpOrderDetail.Subsystem, "FAC") Then
                            For Each tmpMeetingRoomSchedule In _
                                tmpOrderDetail.FacilityOrderDetails(0).MeetingRoomScheduleMasters
                                ' Both windows are widened by setup time before the start and
                                ' breakdown time after the end. For example, 10:00 to 11:00 with
                                ' 15 minutes each becomes 9:45 to 11:15. That overlaps a booking
                                ' starting 11:20 with 10 minutes of setup (11:10). Comparisons are
                                ' strict, so windows that only touch do not conflict.
                                If StringsEqual(tmpMeetingRoomSchedule.FacilityMasterCustomer,
                                                FacilityOrderDetails(0).FacilityMasterCustomer) _
                                    AndAlso
                                   tmpMeetingRoomSchedule.FacilitySubCustomer = FacilityOrderDetails(0).FacilitySubCustomer AndAlso
                                   StringsEqual(tmpMeetingRoomSchedule.FacilityRoomID.Code, _
                                                FacilityOrderDetails(0).FacilityRoomId.Code) AndAlso
                                    (DateAdd(DateInterval.Minute, FacilityOrderDetails(0).BreakdownTime, _
                                             FacilityOrderDetails(0).EndDate) >
                                     DateAdd(DateInterval.Minute, -tmpMeetingRoomSchedule.SetupTime,
                                             tmpMeetingRoomSchedule.StartDate)) _
                                    AndAlso
                                   (DateAdd(DateInterval.Minute, -FacilityOrderDetails(0).SetupTime, _
                                            FacilityOrderDetails(0).StartDate) <
                                    DateAdd(DateInterval.Minute, tmpMeetingRoomSchedule.BreakdownTime,
                                       tmpMeetingRoomSchedule.EndDate)) Then
                                    'create validation issue
                                    If Not ValidationIssues.Contains(roomAlreadyBlockedIssueKey) Then
                                        ' The key starts empty and is computed only when a
                                        ' conflict is found.
                                        roomAlreadyBlockedIssueKey =
                                            CALNENIX.API.Base.MeetingInfo.RoomAlreadyBlockedIssue.GetKey(Me)
                                        ' The issue is added at most once per key, so repeated
                                        ' validation does not stack duplicate issues.
                                        If Not ValidationIssues.Contains(roomAlreadyBlockedIssueKey) Then
                                            tmpRoomAlreadyBlockedIssue = New CALNENIX.API.Base.MeetingInfo.RoomAlreadyBlockedIssue(Me)
                                            tmpRoomAlreadyBlockedIssue.StartTime =
                                                InvariantDateFormat(DateAdd(DateInterval.Minute,
                                                                            -tmpMeetingRoomSchedule.SetupTime,
                                                                            tmpMeetingRoomSchedule.StartDate))
                                            tmpRoomAlreadyBlockedIssue.EndTime =
                                                InvariantDateFormat(DateAdd(DateInterval.Minute,
                                                                            tmpMeetingRoomSchedule.BreakdownTime,
                                                                            tmpMeetingRoomSchedule.EndDate))
                                            tmpRoomAlreadyBlockedIssue.ProductName =
                                                tmpMeetingRoomSchedule.ProductInfo.ShortName
                                            tmpRoomAlreadyBlockedIssue.Room = tmpMeetingRoomSchedule.FacilityRoomIDString
                                            tmpRoomAlreadyBlockedIssue.IsRoomAlreadyBlocked = True
                                            ValidationIssues.Add(tmpRoomAlreadyBlockedIssue)
                                            ' An issue the collection already reports as responded
                                            ' is removed again, but the method still returns False
                                            ' for the conflict.
                                            If ValidationIssues.Item(roomAlreadyBlockedIssueKey).Responded Then _
                                                ValidationIssues.Remove(roomAlreadyBlockedIssueKey)
                                        End If
                                    End If
                                    ' Checking stops at the first conflicting schedule.
                                    Return False
                                End If
                            Next
                        End If
                    End If
                Next
                ' Reached only when no other line conflicts.
                If Not tmpMeetingRoomSchedules(0).IsRoomAssignmentValid Then tmpIsValid = False
            End If
            Return tmpIsValid
        End Function

        ''' <summary>
        ''' Gives a room-reservation line in the FAC subsystem exactly one schedule master, tied to
        ''' the line's product and marked with the ORD source code.
        ''' </summary>
        Public Overrides Sub CreateMeetingRoomScheduleMaster()
            Dim tmpMeetingRoomSchedule As IMeetingRoomScheduleMaster
            If StringsEqual(Subsystem, "FAC") AndAlso StringsEqual(ProductTypeCodeString, "ROOMRESERVATION") Then

                ' A schedule is added only when none exists, so calling this repeatedly does not
                ' create duplicates.
                If FacilityOrderDetails(0).MeetingRoomScheduleMasters.Count = 0 Then
                    tmpMeetingRoomSchedule = FacilityOrderDetails(0).MeetingRoomScheduleMasters.AddNew()
                    tmpMeetingRoomSchedule.ProductId = ProductId
                    tmpMeetingRoomSchedule.ScheduleSourceCode = "ORD"

                End If
            End If

        End Sub

#End Region

#Region "Accounting Methods"

#Region "WriteOff Methods"
        ''' <summary>
        ''' Builds a posted write-off transaction for this line directly, with a balanced pair of
        ''' detail rows, after validating the amount and the date against the line's posted balance.
        ''' </summary>
        Public Function WriteOffGeneric_Old(ByVal Amount As Decimal, _
                                            ByVal TransactionDate As Date, _
                                            ByVal WriteOffAccount As String, _
                                            ByVal Comments As String) As IARTransactions

            Dim tmpARTransactions As IARTransactions
            Dim tmpArTransaction As IARTransaction
            Dim arTransactions As IARTransactions
            Dim tmpARBatches As IARBatches
            Dim tmpARBatch As IARBatch

            ' A zero amount raises an issue and produces no transaction.
            If Amount = 0 Then
                AmountToWriteOffCannotBeZero.Assert(True, Me)
                Return Nothing
            End If

            Dim tmpCurrentOrderBalance As Decimal = 0

            ' The current balance is the sum of BaseAmount over this line's posted AR
            ' transactions. It is used only by the amount check below.
            arTransactions = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)

            With arTransactions
                .Filter.Add("OrderNumber", OrderNumber)
                .Filter.Add("OrderLineNumber", OrderLineNumber.ToString)
                .Filter.Add("PostedFlag", "Y")
                .Fill()
                If .Count > 0 Then
                    For Each tmpArTransaction In arTransactions
                        tmpCurrentOrderBalance = tmpCurrentOrderBalance + tmpArTransaction.BaseAmount
                    Next
                End If
            End With

            ' Either failed check ends the method with Nothing before anything is created.
            If AmountToWriteWillCreateImproperTransactionIssue.Assert(Me, Amount, tmpCurrentOrderBalance) Then Return Nothing
            If InvalidTransactionDateForWriteOffIssue.Assert(Me, TransactionDate, CachedApplicationData.ApplicationDataCache.ApplicationOrganization(BusinessContext.OrgId).GLCloseDate, OrderMaster.OrderDate, InvoiceDate) Then Return Nothing

            ' A second collection holds the new transaction, separate from the one filled for the
            ' balance.
            tmpARTransactions = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
            tmpArTransaction = tmpARTransactions.CreateNew()

            With tmpArTransaction
                .OrderNumber = OrderNumber
                .OrderLineNumber = OrderLineNumber
                .ProductId = ProductId
                .Subsystem = Subsystem
                ' A batch is assigned only when a financial batch exists for the organization and
                ' unit and the current open batch is daily; otherwise Batch stays unset.
                If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                    tmpARBatches = DirectCast(GetCollection(NamespaceEnum.AccountingInfo, "ARBatches"), IARBatches)
                    tmpARBatch = tmpARBatches.CurrentOpenBatch()
                    If tmpARBatch.BatchType = BatchType.Daily Then .Batch = tmpARBatch.Batch
                End If
                .Application = "ORD001H"
                .OrganizationId = BusinessContext.OrgId
                .OrganizationUnitId = BusinessContext.OrgUnitId
                .InvoiceNumber = InvoiceNumber
                .InvoiceDate = InvoiceDate
                .BillMasterCustomerId = OrderMaster.BillMasterCustomerId
                .BillSubCustomerId = OrderMaster.BillSubCustomerId
                .ShipMasterCustomerId = ShipMasterCustomerId
                .ShipSubCustomerId = ShipSubCustomerId
                .TransactionDate = TransactionDate
                ' Type code 5 is the code CreateWriteoffReversal later searches for when it looks
                ' for write-offs.
                .TransactionTypeCode = .TransactionTypeCode.List("5").ToCodeObject
                .Xrate = OrderMaster.Xrate
                .XrateDate = OrderMaster.XrateDate
                .ActualCurrencyCode = OrderMaster.CurrencyCodeString
                .BaseAmount = Amount
                .PostedFlag = True
                .Comments = Comments
                .GLTransactionNumber = 0
            End With
            tmpARTransactions.Add(tmpArTransaction)

            With tmpArTransaction
                ' An empty account falls back to the product's write-off account for the
                ' transaction date. If none is found, an issue is raised and Nothing is returned,
                ' even though the transaction was already added to tmpARTransactions.
                If WriteOffAccount.Length = 0 Then
                    WriteOffAccount = GetWriteOffAccount(tmpArTransaction.TransactionDate)
                    If String.IsNullOrEmpty(WriteOffAccount) Then
                        CouldNotFindProductAccountForDateIssue.Assert(True, Me, tmpArTransaction.TransactionDate)
                        Return Nothing
                    End If
                End If

                Dim tmpGLAccountMasters As IGLAccountMasters = DirectCast(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
                With tmpGLAccountMasters
                    ' The write-off, AR and PPL accounts are loaded in one query so company
                    ' numbers can be stamped on the details below.
                    .Filter.Add(New FilterItem(" account in " & "(" & QuoteString(WriteOffAccount) & "," & QuoteString(ARAccount) & "," & QuoteString(PplAccount) & ")"))
                    .Fill()
                End With

                Dim tmpArTranDtl As IARTransactionDetail = .Details.CreateNew()

                With tmpArTranDtl
                    .Account = WriteOffAccount
                    ' The two detail rows cancel out. Writing off 50 gives -50 to the write-off
                    ' account and +50 to the receivable side.
                    .BaseAmount = Amount * -1
                    .TransactionFunctionCode = "WRITEOFF"
                End With

                .Details.Add(tmpArTranDtl)

                tmpArTranDtl = .Details.CreateNew()
                With tmpArTranDtl
                    .BaseAmount = Amount
                    ' An invoiced line posts against ARAccount; an uninvoiced one posts against
                    ' PplAccount.
                    If InvoiceNumber.Length > 0 Then
                        .Account = ARAccount
                        .TransactionFunctionCode = "AR"
                    Else
                        .Account = PplAccount
                        .TransactionFunctionCode = "PPL"
                    End If
                End With

                .Details.Add(tmpArTranDtl)

                For Each arTranDtl As IARTransactionDetail In .Details
                    With arTranDtl
                        Dim tmpGLAccountMaster As IGLAccountMaster = DirectCast(tmpGLAccountMasters.FindObject("Account", .Account), IGLAccountMaster)
                        ' Accounts missing from the loaded masters leave CompanyNumber unset.
                        If tmpGLAccountMaster IsNot Nothing Then .CompanyNumber = tmpGLAccountMaster.CompanyNumberString
                    End With
                Next
            End With

            ' Adds to the running write-off total rather than recomputing it.
            _WriteOffAmount += Amount
            Return tmpARTransactions
        End Function

        'UAT ISSUE: ORDF-70 Order detail settings
        Private Function GetWriteOffAccount(TransactionDate As Date) As String

            ' Returns the product's write-off account effective on the given date, preferring the
            ' latest begin date. It returns an empty string when no row matches.
            Dim tmpProductAccount As String = String.Empty
            Dim tmpQueryStrBuilder As StringBuilder = New StringBuilder
            Dim tmpDataset As DataSet
            Dim tmpResultSet As IResultSet

            ' The row must have begun on or before the date, and either has no end date or ends on
            ' or after it. The date is passed in invariant format.
            tmpQueryStrBuilder.AppendLine(" select top 1 WRITEOFF_ACCOUNT from PRODUCT_ACCOUNT where PRODUCT_ID =")
            tmpQueryStrBuilder.AppendLine(ProductId.ToString)
            tmpQueryStrBuilder.Append(" and EFFECTIVE_BEGIN_DATE <= ")
            tmpQueryStrBuilder.Append(QuoteString(InvariantDateFormat(TransactionDate)))
            tmpQueryStrBuilder.AppendLine(" and (EFFECTIVE_END_DATE IS NULL OR EFFECTIVE_END_DATE >= ")
            tmpQueryStrBuilder.Append(QuoteString(InvariantDateFormat(TransactionDate)))
            tmpQueryStrBuilder.AppendLine(" ) order by EFFECTIVE_BEGIN_DATE DESC")

            tmpResultSet = App.GetData(New SimpleRequest("WRITEOFF_ACCOUNT", tmpQueryStrBuilder.ToString, Nothing))
            tmpDataset = tmpResultSet.Unpack

            ' Anything other than exactly one table with exactly one row leaves the result empty.
            If tmpDataset IsNot Nothing AndAlso tmpDataset.Tables.Count = 1 AndAlso
               tmpDataset.Tables(0).Rows.Count = 1 Then
                tmpProductAccount = CStr(tmpDataset.Tables(0).Rows(0).Item("WRITEOFF_ACCOUNT"))
            End If

            Return tmpProductAccount
        End Function

        ''' <summary>
        ''' Delegates the write-off to OrderBalanceWriteoff. It then refreshes the line's write-off
        ''' total, or clears the pending adjustment on failure. It always returns the order master's
        ''' full transaction collection.
        ''' </summary>
        Public Overrides Function WriteOffGeneric(ByVal Amount As Decimal, _
                                                    ByVal TransactionDate As Date, _
                                                    ByVal WriteOffAccount As String, _
                                                    ByVal Comments As String) As IARTransactions
            Dim writeOffSuccess As Boolean
            Dim failureReasons As String = String.Empty

            ' The write-off object works on, and adds to, the order master's transactions.
            OrderBalanceWriteoff.ARTransactions = OrderMaster.Transactions
            OrderBalanceWriteoff.ActualWriteoffAmount = Amount
            ' An empty account or Date.MinValue (also what Nothing becomes for a Date) leaves the
            ' write-off object's own account or date in place.
            If Not String.IsNullOrEmpty(WriteOffAccount) Then OrderBalanceWriteoff.Account = WriteOffAccount
            If TransactionDate <> Date.MinValue Then OrderBalanceWriteoff.TransactionDate = TransactionDate
            OrderBalanceWriteoff.Comments = Comments
            writeOffSuccess = OrderBalanceWriteoff.AddARTransactionAndDetails()

            If writeOffSuccess Then
                ' On success the total is recomputed from the line's transactions instead of being
                ' incremented as in WriteOffGeneric_Old.
                _WriteOffAmount = ComputeWriteOffAmount(OrderLineNumber)
            Else
                ' A failed write-off clears the pending adjustment amount so it is not taken as
                ' applied.
                _CurrentAdjustmentAmount = 0
            End If
            ' The first validation issue's message is preferred; otherwise a fixed text is used.
            If Not writeOffSuccess AndAlso OrderBalanceWriteoff.ValidationIssues.Count > 0 Then
                failureReasons = OrderBalanceWriteoff.ValidationIssues(0).Message
            ElseIf Not writeOffSuccess Then
                failureReasons = "Error in write-off"
            End If

            ' The assert condition holds only when a failure reason was set, so a successful
            ' write-off raises nothing.
            GenericError.Assert(failureReasons.Length > 0, Me, String.Empty,
                                failureReasons)

            ' Raises a list-changed notification on the containing collection so anything bound to
            ' it sees the updated amounts.
            If Container IsNot Nothing Then DirectCast(Container, BusinessObjectCollection).RaiseListChanged()

            Return OrderMaster.Transactions
        End Function

        ''' <summary>
        ''' When an existing line's total drops below its saved value while it carries a negative
        ''' write-off and a negative balance, posts a positive write-off to the account used by the
        ''' most recent ordinary write-off.
        ''' </summary>
        Public Overrides Sub CreateWriteoffReversal()
            Dim tmpOrderTransaction As IARTransaction
            Dim tmpOrderTransactionDetail As IARTransactionDetail
            Dim tmpCurrentOrderBalance As Decimal = 0
            Dim orderedTransactionList As List(Of IBusinessObject) = Nothing
            Dim orderBy(0) As ISortPropertyInfo
            Dim tmpIndex As Integer
            Dim writeOffAccount As String = String.Empty

            If Not IsNewObjectFlag AndAlso BaseTotalAmount < GetOriginalPropertyValue("BaseTotalAmount") AndAlso Me.WriteOffAmount < 0 AndAlso LineBalanceAmount < 0 Then
                ' Takes the value closer to zero and flips its sign. With a balance of -30 and an
                ' excluding write-off amount of -20, it reverses 20, so no more is reversed than
                ' either figure allows.
                tmpCurrentOrderBalance = Math.Max(LineBalanceAmount, WriteOffAmountExcludingAdvanceWriteOff) * -1

                orderBy(0) = New SortPropertyInfo
                orderBy(0).PropertyName = "ARTransactionNumber"
                orderBy(0).SortDirection = SortDirection.Descending
                ' Sorted by transaction number, newest first, so the most recent write-off
                ' supplies the account.
                orderedTransactionList = OrderTransactions.GetSortedList(orderBy)

                For tmpIndex = 0 To orderedTransactionList.Count - 1
                    tmpOrderTransaction = DirectCast(orderedTransactionList(tmpIndex), IARTransaction)
                    If StringsEqual(tmpOrderTransaction.TransactionTypeCodeString, "5") Then 'write-off
                        'Skip write-offs due to Coupoun Application
                        If Not StringInArr(tmpOrderTransaction.Application, {"CURRWO", "FAR003J"}) Then
                            'Get WriteOff Account
                            For Each tmpOrderTransactionDetail In tmpOrderTransaction.Details
                                ' The account comes from the detail marked WRITEOFF. A write-off
                                ' without such a detail leaves the search going to older
                                ' transactions.
                                If String.Equals(tmpOrderTransactionDetail.TransactionFunctionCode, "WRITEOFF") Then
                                    writeOffAccount = tmpOrderTransactionDetail.Account
                                    Exit For
                                End If
                            Next
                            ' The search stops at the first write-off that yields an account.
                            If Not String.IsNullOrEmpty(writeOffAccount) Then Exit For
                        End If
                    End If
                Next
                If tmpCurrentOrderBalance > 0 AndAlso Not String.IsNullOrEmpty(writeOffAccount) Then
                    ' Passing Nothing for the date leaves OrderBalanceWriteoff's own transaction
                    ' date in place.
                    Me.WriteOffGeneric(tmpCurrentOrderBalance, Nothing, writeOffAccount, "Write-off reversal for line total change.")
                End If
            End If
        End Sub
#End Region

#End Region


#Region "Adjustment Methods"


        ''' <summary>
        ''' Stores the adjustment comment and copies it onto every unsaved type 5 transaction of the
        ''' order. A comment set after the amount still lands on the write-off it created.
        ''' </summary>
        Public Overrides Property CommentsForAdjustment() As String
            Get
                Return _CommentsForAdjustment
            End Get
            Set(ByVal value As String)
                _CommentsForAdjustment = value
                'UAT ISSUE: ORDF-54 Write-off reversal not updated when the ORL is materially changed
                'Update comment of the previously created adjustment WriteOff transactions
                For Each tran As IARTransaction In OrderMaster.Transactions
                    ' Saved transactions keep their comments; only new ones are updated.
                    If tran.ObjectState = BusinessObjectState.[New] And tran.TransactionTypeCodeString = "5" Then
                        tran.Comments = value
                    End If
                Next
            End Set
        End Property

        ''' <summary>
        ''' Assigning a value posts it immediately, as a write-off or through CreateAdjustment,
        ''' depending on TypeOfAdjustment. Every assignment creates transactions.
        ''' </summary>
        Public Overrides Property CurrentAdjustmentAmount() As Decimal
            Get
                Return _CurrentAdjustmentAmount
            End Get
            Set(ByVal value As Decimal)
                'UAT ISSUE: ORDF-70 Order detail settings
                'WriteOff uses the transaction date of the active Financial batch if it is an 'ADJUSTMENT' batch
                Dim writeOffTransDate As Date = [Global].App.ServerDateTime.Date
                ' The value is stored before posting, so WriteOffGeneric can clear it again if the
                ' write-off fails.
                _CurrentAdjustmentAmount = value
                If TypeOfAdjustment = AdjustmentType.WriteOffOrAdjustment Then
                    'UAT ISSUE: ORDF-70 Order detail settings
                    'WriteOff uses the transaction date of the active Financial batch if it is an 'ADJUSTMENT' batch
                    If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) AndAlso [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper() = "ADJUSTMENT" Then
                        writeOffTransDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                    End If
                    ' An empty account lets OrderBalanceWriteoff use its own account.
                    WriteOffGeneric(CurrentAdjustmentAmount, writeOffTransDate, "", CommentsForAdjustment)
                Else
                    ' Every other adjustment type is handed to CreateAdjustment with the stored
                    ' comment.
                    CreateAdjustment(_CurrentAdjustmentAmount, _CommentsForAdjustment, TypeOfAdjustment)
                End If

            End Set
        End Property
#End Region

#Region "TypeOfAdjustment XSLT Binding"

        ''' <summary>
        ''' Changing the type also resets the comment and amount to match the new type.
        ''' </summary>
        Public Overrides Property TypeOfAdjustment() As AdjustmentType
            Get
                Return MyBase.TypeOfAdjustment
            End Get
            Set(value As AdjustmentType)
                ' The new type and comments are set first, so the amount is applied under them.
                MyBase.TypeOfAdjustment = value
                If value = AdjustmentType.SetRevenueToZero Then
                    CommentsForAdjustment = "Revenue adjustment to zero"
                    ' Sets the amount to the negated adjustable revenue, for example 120 becomes
                    ' -120. Assigning through the property posts it via CreateAdjustment under the
                    ' comment just set.
                    CurrentAdjustmentAmount = MaxRevenueAdjustableAmount() * -1
                Else
                    CommentsForAdjustment = String.Empty
                    ' A zero amount has nothing to write off, so for a write-off it is only stored.
                    If value = AdjustmentType.WriteOffOrAdjustment Then
                        _CurrentAdjustmentAmount = 0
                    Else
                        ' For other types the property is used, so CreateAdjustment runs with a
                        ' zero amount.
                        CurrentAdjustmentAmount = 0
                    End If
                End If
                ' The comment property's setter raises no notification itself, so bindings are
                ' told here.
                NotifyPropertyChanged("CommentsForAdjustment")
            End Set
        End Property
#End Region

    End Class
End Namespace
