Imports System.Globalization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports RowCountRequest = CALNENIX.SqlObjects.RowCountRequest

Namespace OrderInfo
    Partial Public Class OrderDetail
        Inherits Global.CALNENIX.API.Generated.OrderInfo.OrderDetail

#Region " Declarations "

#End Region

#Region " Methods "

        ''' <summary>
        '''  Transfers the subscription line to the alternate edition specified by the <see cref="AlternateEditionProductIdToTransfer">AlternateEditionProductIdToTransfer</see> property.
        ''' </summary>
        ''' <returns>
        '''  Returns True if the transfer was successfull.  
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function TransferToAlternateEdition() As Boolean
            Dim success As Boolean = True
            Dim transferYearsSet As Boolean = False

            Dim oDetail As IOrderDetail = Nothing

            Dim transferredAmount As Decimal = 0D

            ' Both issues are cleared first, so an earlier failed attempt does not stay reported.
            InvalidTransferProductSelectedIssue.Assert(False, Me)
            TransferSubscriptionToAlternateEditionFailedIssue.Assert(False, Me)

            ' Only lines of the SUB subsystem with a usable alternate product can transfer.
            If Subsystem <> "SUB" OrElse Not IsAlternativeProductValid() Then Return False

            oDetail = OrderMaster.Details.AddNew()
            oDetail.ProductId = _AlternateSubscriptionProductIdToTransfer ' set product id for the AddNew() line

            ' If setting ProductId already leaves the new line dirty or with errors, nothing else
            ' is copied and the line is removed below.
            If oDetail.IsLineDirty OrElse oDetail.ValidationIssues.ErrorCount() > 0 Then success = False

            ' Set TransferTo Detail
            If success Then
                With oDetail
                    If Not Utilities.StringsEqual(.RateStructureString, RateStructureString) Then .RateStructureString = RateStructureString

                    If Not oDetail.IsLineDirty AndAlso Not Utilities.StringsEqual(.RateCodeString, RateCodeString) Then .RateCodeString = RateCodeString

                    ' A line with no fulfilled issue moves whole: the To line takes this line's
                    ' issues and dates, and this line shrinks to zero length and is cancelled.
                    ' Otherwise the dates come from the issue table, the To line is prorated and
                    ' this line books its earned revenue.
                    If Not IsIssueAlreadyFulfilled(ProductId) Then transferYearsSet = True

                    ' Both lines are edited with PreventRecursion on. It is cleared at the end of
                    ' this block on success and on failure, which also covers the value
                    ' FinalizeTransferFromOrder sets on this line.
                    .PreventRecursion = True
                    PreventRecursion = True
                    Me.[ReadOnly]("TransferDate") = False
                    TransferDate = GetOrderDate()
                    Me.[ReadOnly]("TransferDate") = True

                    If transferYearsSet Then

                        .StartIssue = StartIssue   ' Set the start issue same as the From line, i.e. issue at which transfer will begin
                        .CycleBeginDate = CycleBeginDate ' Set Start Date To Line
                        .EndIssue = EndIssue   ' For setting the start/end issue this is required
                        .CycleEndDate = CycleEndDate ' This will be set to the end date of the transfer 
                        .GraceDate = GraceDate

                        ' Invariant culture keeps English month abbreviations in the description
                        ' whatever the user's culture.
                        .Description = .ParentProduct & " - " & .Product.ShortName & " " & .CycleBeginDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) & " To " & .CycleEndDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo)

                        ' Set Starting Line's Issue

                        EndIssue = StartIssue     ' Expire the issue at which the transfer occurs

                        ' Set Starting Dates

                        CycleEndDate = CycleBeginDate
                        ' This line becomes zero length: end issue equals start issue, and the
                        ' end, grace and initial begin dates equal the begin date.
                        Me.[ReadOnly]("GraceDate") = False
                        Me.[ReadOnly]("InitialBeginDate") = False
                        GraceDate = CycleEndDate
                        InitialBeginDate = CycleBeginDate
                        Me.[ReadOnly]("GraceDate") = True
                        Me.[ReadOnly]("InitialBeginDate") = True

                        Description = ParentProduct & " - " & Product.ShortName & " " & CycleBeginDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) & " To " & CycleEndDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo)

                    Else
                        If Not DetermineIssueDatesAndIssueSeq(oDetail) Then  ' Set the begin/end pub dates and sequences
                            success = False
                        End If
                    End If

                    If success AndAlso Not transferYearsSet AndAlso Not ProrateTransferedFromAndToLines(oDetail) Then
                        TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "Error encountered while determining price for the transfered to subscription edition.")
                        success = False
                    End If

                    If success Then
                        ' Taken before cancellation or revenue booking can change this line's
                        ' total. ReGeneratePaymentSchedules compares this earlier total with the
                        ' later one to split the schedules.
                        transferredAmount = ActualTotalAmount

                        If transferYearsSet Then
                            If Not CancelTransferFromSubscription() Then ' set the issue to be the last issue to be delivered to the FROM product
                                TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "Error encountered on cancellation of the source subscription edition.")
                                success = False
                            End If
                        Else
                            ' Revenue is recognized up to the day before the To line's first issue
                            ' date, so the two lines do not overlap.
                            If Not CreateRevenueRecognizationTransactions(oDetail.CycleBeginDate.AddDays(-1)) Then

                                TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "Error while computing recognized amount for the source subscription edition.")
                                success = False
                            End If
                        End If
                    End If

                    If success Then
                        ' The split reference is set only when something was paid on this line.
                        If PaidAmount > 0 Then
                            .SplitFromLineNumber = OrderLineNumber
                        End If
                    End If

                    If success Then
                        Me.[ReadOnly]("TransferToOrder") = False
                        Me.[ReadOnly]("TransferToOrderLineNumber") = False
                        ' FulfillDate is locked on update in the schema as well as by ReadOnly, so
                        ' both are released here and restored below.
                        CType(Me.Schema, IPropertyInfoList).Item("FulfillDate").IsReadOnly.OnUpdate = False
                        Me.[ReadOnly]("FulfillDate") = False
                        Me.[ReadOnly]("GraceDate") = False

                        TransferToOrder = .OrderNumber
                        TransferToOrderLineNumber = .OrderLineNumber
                        FulfillStatusCodeString = "X"  ' Fulfilled through subscription transfer
                        FulfillDate = TransferDate
                        TransferPrintDigitalCodeString = "T"
                        GraceDate = CycleEndDate

                        ' In the whole-term path this line is already "C", so the To line keeps
                        ' its own status instead of inheriting the cancellation.
                        If Not Utilities.StringsEqual(LineStatusCodeString, "C") Then .LineStatusCodeString = LineStatusCodeString
                        oDetail.[ReadOnly]("TransferFromOrder") = False
                        oDetail.[ReadOnly]("TransferFromOrderLineNumber") = False

                        .TransferFromOrder = OrderNumber
                        .TransferFromOrderLineNumber = OrderLineNumber
                        .TransferPrintDigitalCodeString = "F"

                        SetEmailAddressForDigitalSubscription(oDetail)
                        oDetail.[ReadOnly]("TransferFromOrder") = True
                        oDetail.[ReadOnly]("TransferFromOrderLineNumber") = True

                        Me.[ReadOnly]("TransferToOrder") = True
                        Me.[ReadOnly]("TransferToOrderLineNumber") = True
                        CType(Me.Schema, IPropertyInfoList).Item("FulfillDate").IsReadOnly.OnUpdate = True
                        Me.[ReadOnly]("FulfillDate") = True
                        Me.[ReadOnly]("GraceDate") = True
                    Else
                        .IsLineDirty = True
                    End If

                    ' Schedules are rebuilt only when both the order and this line have any.
                    If success AndAlso OrderMaster.PaymentSchedules.Count > 0 AndAlso PaymentSchedules.Count > 0 Then
                        ' Alternate edition product transfer
                        ScheduleAmount = Decimal.Zero
                        ReGeneratePaymentSchedules(oDetail, transferredAmount)
                    End If

                    PreventRecursion = False
                    .PreventRecursion = False
                End With
            End If

            ' Only the added line is removed. Values already set on this line, such as
            ' TransferDate and the shortened issues and dates, stay as they are.
            If Not success Then OrderMaster.Details.Remove(oDetail)

            Return success
        End Function

        ''' <summary>
        '''  Cancels the transfer to subscription that the line was a part.
        ''' </summary>
        ''' <returns>
        ''' Value indicating if the call was successfull.
        ''' </returns>
        ''' <remarks>
        '''  This method should be called only for the subscription line affected by the transfer.
        ''' </remarks>
        Private Function CancelTransferFromSubscription() As Boolean
            ' Full cancellation with no proration.
            If Not FinalizeTransferFromOrder(False, Nothing) Then Return False
            Return True
        End Function

        Private Function CreateRevenueRecognizationTransactions(EffectiveDate As Date) As Boolean
            ' Books earned revenue up to EffectiveDate without setting the line to "C".
            If Not FinalizeTransferFromOrder(True, EffectiveDate) Then Return False
            Return True
        End Function

        Private Function FinalizeTransferFromOrder(IsProrateFlag As Boolean, EffectiveDate As Date) As Boolean
            'This method will complete the cancellation or processing of the SUBSCRIPTION edition line (From Product) that is being transfered to the any of the product in the PRINT/DIGITAL PRODUCT RELATION GROUP
            Dim oCols As ICancellations
            Dim bReturnValue As Boolean = False
            Dim oDetail As IOrderDetail = Nothing

            oCols = New Cancellations(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)

            ' One cancellation for this line only. The prorate flag and effective date decide
            ' whether it cancels the line or books earned revenue.
            oCols.Add(New Cancellation(OrderMaster, False, OrderLineNumber, False, EffectiveDate, IsProrateFlag, False, Enumerations.OrderInfo.RefundCancelMode.None, False, False, False))

            ' _NewCycleEndDateForTransferedFromLine is the end date for the From Line
            If _NewCycleEndDateForTransferedFromLine <> Nothing Then
                ' Nothing here is Date.MinValue, so the end date is replaced only when
                ' SetEndDateForFromOrderLine found one. The whole-term path leaves it unset.
                CycleEndDate = _NewCycleEndDateForTransferedFromLine
            End If

            If _NewEndIssueForTransferedFromLine > 0 Then
                EndIssue = _NewEndIssueForTransferedFromLine
            End If

            If oCols.Count = 1 Then

                ' Prorated transfers are booked without write-off.
                If IsProrateFlag Then oCols(0).IsWriteOff = False
                oCols(0).GenerateCancellationTransactions(OrderMaster)  ' do not write off for transfer unders. 1 yr.
                PreventRecursion = True

                If Not IsProrateFlag Then
                    ' Only the whole-term path marks this line cancelled. The status check when
                    ' copying to the To line relies on this value.
                    LineStatusCodeString = "C"

                    Me.[ReadOnly]("FulfillDate") = False
                    LineStatusDate = TransferDate

                    Me.[ReadOnly]("FulfillDate") = True
                End If
                bReturnValue = True
            End If

            Return bReturnValue

        End Function

        ''' <summary>
        '''   Determines the issue dates and issue sequences of the transfered to line.
        ''' </summary>
        ''' <param name="oTransferedToDetail"> IOrderDetail object for the transfered to product.</param>
        ''' <remarks>
        ''' </remarks>
        Private Function DetermineIssueDatesAndIssueSeq(oTransferedToDetail As IOrderDetail) As Boolean

            Dim success As Boolean = True

            ' Setting Start Date & Start Issue
            ' The info is retrieved from the FROM issue table instead of the TO issue table 
            If Not SetStartDateAndIssueForTransferedToDetail(oTransferedToDetail) Then
                success = False
            End If

            ' Setting End Date
            If success Then
                ' The To line ends where this line currently ends. This line's new end is worked
                ' out afterwards by SetEndDateForFromOrderLine.
                oTransferedToDetail.CycleEndDate = CycleEndDate

                oTransferedToDetail.Description = oTransferedToDetail.ParentProduct & " - " & oTransferedToDetail.Product.ShortName & " " & oTransferedToDetail.CycleBeginDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) & " To " & oTransferedToDetail.CycleEndDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo)

                ' Set Grace date for new line
                oTransferedToDetail.[ReadOnly]("GraceDate") = False
                ' Grace date is the To line's end date plus GraceUnits months, and the short-date
                ' round trip drops the time part. AddMonths clamps, so 31 January plus 1 gives the
                ' last day of February.
                oTransferedToDetail.GraceDate = CDate(oTransferedToDetail.CycleEndDate.AddMonths(oTransferedToDetail.RateCodeItem.GraceUnits).ToShortDateString())
                oTransferedToDetail.[ReadOnly]("GraceDate") = True
                oTransferedToDetail.[ReadOnly]("InitialBeginDate") = False

                oTransferedToDetail.InitialBeginDate = oTransferedToDetail.CycleBeginDate
                oTransferedToDetail.[ReadOnly]("InitialBeginDate") = True

                If Not SetEndDateForFromOrderLine(oTransferedToDetail.OrderDate) Then  ' set the pub dates for the transferFrom line
                    success = False
                End If
            End If

            Return success
        End Function

        ''' <summary>
        '''   Set the End Date of the From Line.
        ''' </summary>
        ''' <param name="TransferToOrderDate">Start Date of the Transfer To Line</param>
        ''' <returns></returns>
        ''' <remarks>
        ''' </remarks>
        Private Function SetEndDateForFromOrderLine(TransferToOrderDate As Date) As Boolean
            Dim oSimpleRquest As SimpleRequest = Nothing

            ' A zero-length cycle needs no new end, and the fields are left unchanged.
            If CycleBeginDate = CycleEndDate Then Return True

            Dim oDS As DataSet
            Dim oSqlClause As New Text.StringBuilder  ' Retrieve the new pub end date for the cancel/transfer From line
            With oSqlClause
                ' The subquery finds the issue after the last fulfilled regular issue inside this
                ' line's cycle. One day and one sequence are taken off so the From line ends just
                ' before it. Example: last fulfilled sequence 4 and next issue sequence 5 dated 1
                ' June give end issue 4 and end date 31 May. With no fulfilled issue in the cycle,
                ' no row comes back.
                .Append(" SELECT ISSUE_DATE -1, ISSUE_SEQ -1 ")
                .Append(" FROM  SUB_ISSUE  (nolock)")
                .Append(" WHERE PRODUCT_ID =  ")
                .Append(ProductId)
                .Append(" AND   supplement_seq = 0  ")
                .Append(" AND   ISSUE_SEQ = (  ")
                .Append(" select MAX(issue_SEQ) + 1 ")
                .Append(" FROM   sub_issue  (nolock)   ")
                .Append(" where  product_id = ")
                .Append(ProductId)
                .Append(" and   fulfill_date is Not null ")
                .Append(" and    issue_date >=   ")
                .Append(Functions.QuoteString(CycleBeginDate))
                .Append(" and    issue_date <=   ")
                .Append(Functions.QuoteString(CycleEndDate))
                .Append(" and  supplement_seq  = 0 ) ")
            End With

            oSimpleRquest = New SimpleRequest("StartDate", oSqlClause.ToString, Nothing)

            oDS = ReturnDataTableQuery(oSimpleRquest)
            ' With no row, the transfer fails and this line's CycleEndDate is left as it was.
            If oDS Is Nothing OrElse oDS.Tables.Count = 0 OrElse oDS.Tables(0).Rows.Count = 0 Then
                TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "Unable to determine new end date for source order line.")
                Return False
            Else
                ' Only the fields change here. CycleEndDate takes the new end date later, in
                ' FinalizeTransferFromOrder.
                _NewEndIssueForTransferedFromLine = CType(oDS.Tables(0).Rows(0).Item(1), Integer)
                _NewCycleEndDateForTransferedFromLine = CType(oDS.Tables(0).Rows(0).Item(0), Date)

                Description = ParentProduct & " - " & Product.ShortName & " " & CycleBeginDate.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo) & " To " & _NewCycleEndDateForTransferedFromLine.ToString("dd-MMM-yyyy", DateTimeFormatInfo.InvariantInfo)
            End If

            Return True
        End Function


        ''' <summary>
        '''   Set the Start Date & Start Issue of the To Line.
        ''' </summary>
        ''' <param name="oTransferedToDetail">The Tranfer To Line</param>
        ''' <returns>Boolean</returns>
        ''' <remarks>
        '''   Query the new Start date & start issue and set it on the Transfered To detail
        ''' </remarks>
        Private Function SetStartDateAndIssueForTransferedToDetail(oTransferedToDetail As IOrderDetail) As Boolean
            Dim oSimpleRequest As SimpleRequest = Nothing
            Dim oDS As DataSet

            Dim oSqlClause As New Text.StringBuilder  ' Retrieve the new pub start date for the new Transfer To line
            With oSqlClause
                .Append(" SELECT ISSUE_DATE, ISSUE_SEQ ")
                .Append(" FROM  SUB_ISSUE  (nolock)")
                .Append(" WHERE PRODUCT_ID =  ")
                .Append(ProductId)
                .Append(" AND   supplement_seq = 0  ")
                .Append(" AND   ISSUE_SEQ = (  ")
                ' The start is the first unfulfilled regular issue on or after the To line's order
                ' date, read for this line's product.
                .Append(" select MIN(issue_SEQ) ")
                .Append(" FROM   sub_issue  (nolock)   ")
                .Append(" where  product_id = ")
                .Append(ProductId)
                .Append(" and    issue_date >=   ")
                .Append(Functions.QuoteString(oTransferedToDetail.OrderDate))
                .Append(" and  supplement_seq  = 0 ")
                .Append(" and fulfill_date is null )")

            End With

            oSimpleRequest = New SimpleRequest("StartDate", oSqlClause.ToString, Nothing)

            oDS = ReturnDataTableQuery(oSimpleRequest)
            If oDS Is Nothing OrElse oDS.Tables.Count = 0 OrElse oDS.Tables(0).Rows.Count = 0 Then
                ' A missing start date fails the check below.
                oTransferedToDetail.CycleBeginDate = Nothing
            Else
                oTransferedToDetail.StartIssue = CType(oDS.Tables(0).Rows(0).Item("ISSUE_SEQ"), Long)
                oTransferedToDetail.CycleBeginDate = CType(oDS.Tables(0).Rows(0).Item("ISSUE_DATE"), Date)
            End If

            ' Terminate Transfer Processing if the Transfer To line gets no issue before the end date of the From line.
            If oTransferedToDetail.CycleBeginDate = Nothing OrElse oTransferedToDetail.CycleBeginDate >= CycleEndDate Then
                TransferSubscriptionToAlternateEditionFailedIssue.Assert(True, Me, "No Issues to be fullfilled for this subscription. Please add a new order line for the alternate product.")
                Return False
            End If

            Return True
        End Function


        ''' <summary>
        '''   Determines if an issue fulfillment is already created at CALNENIX engine for PUBLICATION LINE with given PRODUCTID, ORDERNUMBER, ORDERLINENUMBER and YEAR ISSUE NUMBER. 
        ''' </summary>
        ''' <param name="SubProductId">Publication productid</param>
        ''' <returns>True if issue fulfillment is already created, false if does not exists</returns>
        ''' <remarks>
        ''' </remarks>
        Public Overrides Function IsIssueAlreadyFulfilled(SubProductId As Long) As Boolean
            Dim oRowCountRequest As RowCountRequest
            Dim oResult As IQueryResult

            oRowCountRequest = New RowCountRequest("SUB_ISSUE_FULFILLMENT_COUNT")
            oRowCountRequest.Tables.Add("SUB_ISSUE_FULFILLMENT", "SIF")
            ' Counts fulfillment rows for regular issues of this order line and ship-to customer
            ' only.
            oRowCountRequest.QueryParameters.Add("SIF", "PRODUCT_ID", "PRODUCT_ID", SubProductId)
            oRowCountRequest.QueryParameters.Add("SIF", "SUPPLEMENT_SEQ", "SUPPLEMENT_SEQ", 0, ParameterDirection.Input, QueryOperatorType.EqualTo)
            oRowCountRequest.QueryParameters.Add("SIF", "MASTER_CUSTOMER_ID", "MASTER_CUSTOMER_ID", ShipMasterCustomerId, ParameterDirection.Input, QueryOperatorType.EqualTo)
            oRowCountRequest.QueryParameters.Add("SIF", "SUB_CUSTOMER_ID", "SUB_CUSTOMER_ID", ShipSubCustomerId, ParameterDirection.Input, QueryOperatorType.EqualTo)
            oRowCountRequest.QueryParameters.Add("SIF", "ORDER_NO", "ORDER_NO", OrderNumber, ParameterDirection.Input, QueryOperatorType.EqualTo)
            oRowCountRequest.QueryParameters.Add("SIF", "ORDER_LINE_NO", "ORDER_LINE_NO", OrderLineNumber, ParameterDirection.Input, QueryOperatorType.EqualTo)
            oResult = App.Execute(oRowCountRequest)
            ' A failed query or an empty result counts as not fulfilled, which sends the caller
            ' down the whole-term path.
            If oResult.Success AndAlso oResult.DataSet.Tables(0).Rows.Count > 0 AndAlso oResult.DataSet.Tables(0).Rows(0).Item(0) > 0 Then
                Return True
            End If
            Return False

        End Function


        ''' <summary>
        '''   Allocates amounts on the TRANSFER TO subscription based on the transferred issues in the FROM detail.
        ''' </summary>
        ''' <param name="oTransferedToDetail">The TRANSFER TO subscription detail line.</param>
        ''' <remarks>
        '''   Prorates the Transfer To line based on the number of issues transferred from the current line.
        ''' </remarks>
        Private Function ProrateTransferedFromAndToLines(oTransferedToDetail As IOrderDetail) As Boolean

            ' Logic to prorate the amount(Determines the fraction to prorate and then call the procedure to allocate the amount)
            ' FractionOfService = Number of issues transferred from / Total number of issues in the line
            Dim bProratedSuccesfully As Boolean = False
            ' Share of the paid term this line keeps, counted in issues. With StartIssue 1, a new
            ' end issue of 4 and 12 units, the From share is 4 / 12 = 0.3333 and the To line is
            ' priced at 0.6667. _NewEndIssueForTransferedFromLine is only filled by
            ' SetEndDateForFromOrderLine. While it is 0 and StartIssue is 1 or more, the share is
            ' not positive and proration reports failure.
            Dim FractionOfService As Decimal = (_NewEndIssueForTransferedFromLine - StartIssue + 1) / RateCodeItem.NumberOfUnits

            If FractionOfService > 0 Then

                ' Allocate the amount for the TO line
                '   Simple calculate how much of Issue is left, Total issues on TO line minus the issues transferred over from the FROM line
                Dim FractionOfServiceForTransferedTo As Decimal = 1 - FractionOfService

                AllocateLineAmounts(oTransferedToDetail, FractionOfServiceForTransferedTo) ' call to allocate the amounts for the TO flow
                bProratedSuccesfully = True
            End If
            Return bProratedSuccesfully
        End Function

        ''' <summary>
        '''   Allocate amounts to a given line based on a given fraction of service.
        ''' </summary>
        ''' <param name="DetailLine">IOrderDetail line that is of interest</param>
        ''' <param name="FractionOfService">Fraction of SERVICE</param>
        ''' <remarks>
        '''   Setting the line level fields that are identified and are needed to be set according the prorate value
        ''' </remarks>
        Private Sub AllocateLineAmounts(DetailLine As IOrderDetail, FractionOfService As Decimal)

            ' First we establish the Line and Master currency.
            Dim lineCurrencyCodeString As String = OrderMaster.CurrencyCodeString

            ' LIST of all the fields that needs to be updated according to the pro rata value
            With DetailLine
                .SetReadOnlyPropertyForAmounts(False)
                ' The line must be in the default edition currency.
                lineCurrencyCodeString = .CurrencyCode

                ' Rounding uses the To line's own currency code, not the order master's.
                .ActualTaxAmount = Currency.Round(FractionOfService * .ActualTaxAmount, lineCurrencyCodeString)

                .ActualUnitPrice = Currency.Round(FractionOfService * .ActualUnitPrice, lineCurrencyCodeString)
                .ActualUnitDiscount = Currency.Round(FractionOfService * .ActualUnitDiscount, lineCurrencyCodeString)
                .ActualCouponAmount = Currency.Round(FractionOfService * .ActualCouponAmount, lineCurrencyCodeString)
                .ActualShipAmount = Currency.Round(FractionOfService * .ActualShipAmount, lineCurrencyCodeString)
                ' The agency discount is rounded to three decimals, not by currency.
                .ActualAgencyUnitDiscount = Decimal.Round(FractionOfService * .ActualAgencyUnitDiscount, 3)
                .ActualAdjustment = Currency.Round(.ActualAdjustment * FractionOfService, lineCurrencyCodeString)
                .ActualSpaceCreditAmount = Currency.Round(.ActualSpaceCreditAmount * FractionOfService, lineCurrencyCodeString)
                .ActualTradeForServiceAmount = Currency.Round(.ActualTradeForServiceAmount * FractionOfService, lineCurrencyCodeString)

                ' Extended and total amounts are rebuilt from the rounded parts instead of being
                ' scaled, so they always add up. Example: unit price 90.00 at 0.6667 gives 60.00,
                ' and with quantity 1 and no discounts the extended amount is 60.00.
                .ActualExtendedAmount = ((.ActualUnitPrice - .ActualUnitDiscount - .ActualAgencyUnitDiscount) * .OrderQuantity) - .ActualCouponAmount
                ' ActualCancellationAmount is not scaled above but still enters the total.
                .ActualTotalAmount = .ActualExtendedAmount + .ActualAdjustment - .ActualSpaceCreditAmount - .ActualTradeForServiceAmount + .ActualCancellationAmount + .ActualTaxAmount + .ActualShipAmount
                .SetReadOnlyPropertyForAmounts(True)

                SetBaseAmounts(DetailLine)
            End With
        End Sub

        ''' <summary>
        '''   Set the base amounts based on the exchange rate in the order detail.
        ''' </summary>
        ''' <param name="oDetail">The order detail object.</param>
        ''' <remarks>
        '''   The base amounts are set after the allocation of the prorated amount
        ''' </remarks>
        Private Sub SetBaseAmounts(oDetail As IOrderDetail)

            ' First we establish the base currency.
            Dim baseCurrencyCodeString As String = oDetail.OrderMaster.BaseCurrency
            Dim preventRecursionValue As Boolean

            ' Then we need to set the prevent recursion value.
            With oDetail
                ' The previous PreventRecursion value is restored only when Xrate is above zero.
                ' Otherwise the base amounts are left as they were and the flag stays True until
                ' TransferToAlternateEdition clears it. Example: actual total 110.00 at Xrate 1.1
                ' gives base 100.00.
                preventRecursionValue = .PreventRecursion
                .PreventRecursion = True
                ' and set all the base amounts only if the exchange rate is greater than 0.
                If .Xrate > 0 Then
                    .SetReadOnlyPropertyForAmounts(False)

                    .BaseTotalAmount = Currency.Round(.ActualTotalAmount / .Xrate, baseCurrencyCodeString)
                    .BaseTaxAmount = Currency.Round(.ActualTaxAmount / .Xrate, baseCurrencyCodeString)
                    .BaseShipTaxAmount = Currency.Round(.ActualShipTaxAmount / .Xrate, baseCurrencyCodeString)
                    .BaseShipAmount = Currency.Round(.ActualShipAmount / .Xrate, baseCurrencyCodeString)
                    .BaseAdjustment = Currency.Round(.ActualAdjustment / .Xrate, baseCurrencyCodeString)
                    .BaseUnitPrice = Currency.Round(.ActualUnitPrice / .Xrate, baseCurrencyCodeString)
                    .BaseUnitPriceTaxable = Currency.Round(.ActualUnitPriceTaxable / .Xrate, baseCurrencyCodeString)
                    .BaseUnitDiscount = Currency.Round(.ActualUnitDiscount / .Xrate, baseCurrencyCodeString)
                    .BaseExtendedAmount = Currency.Round(.ActualExtendedAmount / .Xrate, baseCurrencyCodeString)
                    .BaseCancellationAmount = Currency.Round(.ActualCancellationAmount / .Xrate, baseCurrencyCodeString)

                    .AgencyUnitDiscount = Currency.Round(.ActualAgencyUnitDiscount / .Xrate, baseCurrencyCodeString)
                    .BaseSpaceCreditAmount = Currency.Round(.ActualSpaceCreditAmount / .Xrate, baseCurrencyCodeString)
                    .BaseTradeForServiceAmount = Currency.Round(.ActualTradeForServiceAmount / .Xrate, baseCurrencyCodeString)
                    .BaseVatTaxAmount = Currency.Round(.ActualVatTaxAmount / .Xrate, baseCurrencyCodeString)
                    .BaseCouponAmount = Currency.Round(.ActualCouponAmount / .Xrate, baseCurrencyCodeString)
                    .BaseSalesTaxAmount = Currency.Round(.ActualSalesTaxAmount / .Xrate, baseCurrencyCodeString)

                    .SetReadOnlyPropertyForAmounts(True)

                    .PreventRecursion = preventRecursionValue
                End If
            End With
        End Sub

        ''' <summary>
        ''' Deletes the collection of records given, and adds new records starting from the begining of the payment schedule
        ''' </summary>
        ''' <param name="oTransferedToDetail">IOrderDetail value</param>
        ''' <param name="OriginalActualTotalAmount">Actual total amount</param>
        ''' <remarks>
        '''   Deletes the collection of records given, and adds new records starting from the begining of the payment schedule
        '''   Based on the proration, Amount and period of each schedule will be recalculated 
        ''' </remarks>
        Private Sub ReGeneratePaymentSchedules(oTransferedToDetail As IOrderDetail, OriginalActualTotalAmount As Decimal)

            ' This code is a copy from the ReGeneratePayScheduleForCancellation method of the Cancellation class.
            Dim payFrequencyCodeString As String = String.Empty
            Dim firstTransactionDate As Date = Nothing
            Dim tempSchedules As IOrderPaymentSchedules

            Dim scheduleDate As Date = Nothing
            Dim bPaymentScheduleProcessed As Boolean = False


            ' create a clone collection of the payment schedules            
            tempSchedules = GetCollectionReadOnlyClone(PaymentSchedules, NamespaceEnum.OrderInfo, "OrderPaymentSchedules")

            ' Read before RemovePaymentSchedule below. The clone above keeps the count and due
            ' dates that the removal would lose.
            firstTransactionDate = PaymentSchedules(0).DueDate
            payFrequencyCodeString = Me.PayFrequencyCodeString

            ' delete the schedules found, because we want to readd them.
            RemovePaymentSchedule()


            ' Schedules already processed are not rebuilt by period; only the pending balance gets
            ' a new schedule.
            If IsPaymentScheduleProcessed Then
                CreatePaymentScheduleForPendingBalance()
                bPaymentScheduleProcessed = True
            Else
                Dim schedulePeriod As Integer

                schedulePeriod = GetPeriodForSchedule(tempSchedules, OriginalActualTotalAmount)
                CreatePaymentSchedule(payFrequencyCodeString, firstTransactionDate, schedulePeriod, Decimal.Zero)

            End If

            ' The schedules this line no longer has go to the To line. With 12 originals and 4
            ' kept, the To line gets 8.
            Dim schedulePeriodToTransferTo As Integer = tempSchedules.Count - PaymentSchedules.Count

            If schedulePeriodToTransferTo > 0 Then
                ' we need to generate schedules for the transfered to line.
                oTransferedToDetail.CreatePaymentSchedule(payFrequencyCodeString, firstTransactionDate, schedulePeriodToTransferTo, Decimal.Zero)
            End If

            If oTransferedToDetail.PaymentSchedules.Count > 0 AndAlso PaymentSchedules.Count > 0 Then
                ' Now we copy the DueDate's from the original schedules to the new one in the newly created schedule for the transfered to line.
                UpdateAlternateSubscriptionSchedule(tempSchedules, oTransferedToDetail.PaymentSchedules)
            End If
        End Sub

        ''' <summary>
        '''   Creates clone collection of given BusinessObjectCollection
        ''' </summary>
        ''' <param name="Name"></param>
        ''' <param name="TypeName"></param>
        ''' <returns>
        '''   Returns BusinessObjectCollection
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Private Function GetCollectionReadOnlyClone(oBusinessCollectionToClone As BusinessObjectCollection, Name As NamespaceEnum, TypeName As String) As BusinessObjectCollection
            Dim oDestAttribute As BusinessObject
            Dim oNewCollection As BusinessObjectCollection

            Dim i As Integer
            Dim sColumnName As String

            ' Each item gets a new row with the source row's values copied column by column, so
            ' the clone keeps the values after the originals are removed.
            oNewCollection = CType([Global].GetCollectionReadOnly(BusinessContext.OrgId, BusinessContext.OrgUnitId, Name, TypeName), BusinessObjectCollection)
            For Each iBO As IBusinessObject In oBusinessCollectionToClone
                oDestAttribute = CType(oNewCollection.AddNew(), BusinessObject)
                With oDestAttribute

                    ' Copying starts at the beginning of the collection.
                    For i = 0 To iBO.Schema.ValueProperties.Count
                        sColumnName = iBO.SourceRow.Table.Columns(i).ColumnName.ToUpper

                        ' Picking every field and set it on new collection
                        .SourceRow.Item(i) = iBO.SourceRow.Item(i)
                    Next
                End With
            Next
            Return oNewCollection
        End Function

        ''' <summary>
        '''  Gives the period of the given schedule collection
        ''' </summary>
        ''' <param name="oPaymentSchedules">IOrderPaymentSchedules</param>
        ''' <param name="OriginalActualTotalAmount"></param>
        ''' <returns>
        '''   Period in integer value
        ''' </returns>
        ''' <remarks>
        ''' </remarks>
        Private Function GetPeriodForSchedule(oPaymentSchedules As IOrderPaymentSchedules, OriginalActualTotalAmount As Decimal) As Integer
            Dim intSchedulePeriodToTransferFrom As Integer = 0  ' track the number of periods we have *remaining* to us.  
            Dim cumulativeAmount As Decimal = Decimal.Zero
            Dim oDetail As IOrderPaymentSchedule

            ' Count is above zero here. The caller only runs when this line had schedules, and the
            ' clone holds one item per original.
            Dim amountPerPeriod As Decimal = OriginalActualTotalAmount / oPaymentSchedules.Count

            For Each oDetail In oPaymentSchedules
                cumulativeAmount += amountPerPeriod

                ' Rounded before comparing, so a per-period amount with a rounding residue still
                ' counts the last period that fits. Example: 120.00 over 12 schedules is 10.00
                ' each. If this line's total is now 40.00, the loop counts 4 and stops at 50.00.
                If Currency.Round(cumulativeAmount, CurrencyCode) > ActualTotalAmount Then
                    ' Rounded value of cumulativeAmount was larger than ActualTotalAmount.
                    Exit For
                End If
                intSchedulePeriodToTransferFrom += 1
            Next

            Return intSchedulePeriodToTransferFrom
        End Function

        ''' <summary>
        '''   Copies the due dates of the remaining original schedules to the Transfer To schedules.
        ''' </summary>
        ''' <param name="OriginalPaymentSchedules">The Transfer FROM product payment schedule collection before updates.</param>
        ''' <param name="TransferToPaymentSchedules">The Transfer TO product payment schedule collection after updates.</param>
        ''' <remarks>
        '''   This method updates the DueDate values in the TransferTo Payment Schedule collection 
        '''   to the new DueDate values in the Transfer From Payment Schedules collection.
        ''' </remarks>
        Private Sub UpdateAlternateSubscriptionSchedule(OriginalPaymentSchedules As IOrderPaymentSchedules, TransferToPaymentSchedules As IOrderPaymentSchedules)
            ' The originals after the ones this line kept supply the To line's due dates in order.
            ' With 4 kept, originals 4 to 11 go to To schedules 0 to 7, so the To collection must
            ' hold at least that many items.
            Dim intTransferFromStartIndex As Integer = PaymentSchedules.Count ' Start at index after the ones just deleted from transfer from. 
            Dim intTransferToIndex As Integer = 0
            Dim intTransferFromIndex As Integer
            Dim oTransferedToSchedule As IOrderPaymentSchedule

            For intTransferFromIndex = intTransferFromStartIndex To OriginalPaymentSchedules.Count - 1
                oTransferedToSchedule = TransferToPaymentSchedules.Item(intTransferToIndex)
                oTransferedToSchedule.IsAutoChange = True
                oTransferedToSchedule.DueDate = OriginalPaymentSchedules.Item(intTransferFromIndex).DueDate
                oTransferedToSchedule.IsAutoChange = False
                intTransferToIndex += 1
            Next

        End Sub

        ''' <summary>
        '''   If the subscription is SUB_PRINT_DIGITAL, then alternate product is required for transfer
        ''' </summary>
        ''' <returns>True if valid else False</returns>
        ''' <remarks>
        '''   If the subscription transfer is SUB_DIGITAL_DIGITAL OR SUB_PRINT_PRINT, alternate product is not required for transfer
        ''' </remarks>
        Private Function IsAlternativeProductValid() As Boolean
            Dim success As Boolean = True

            ' -1 means no alternate product was chosen. That is accepted only when a print or
            ' digital transfer is allowed, and a positive id must pass
            ' IsAlternateEditionProductValid.
            If _AlternateSubscriptionProductIdToTransfer = -1 AndAlso Not CanTransferSubscriptionToPrint AndAlso Not CanTransferSubscriptionToDigital Then
                InvalidTransferProductSelectedIssue.Assert(True, Me, "The product cannot be transfered at this time, please verify if product relation type SUB_PRINT_DIGITAL are correctly set up for the product")
                success = False
            End If

            If success AndAlso _AlternateSubscriptionProductIdToTransfer > 0 AndAlso Not IsAlternateEditionProductValid(_AlternateSubscriptionProductIdToTransfer) Then
                success = False
            End If

            Return success
        End Function

#End Region

    End Class
End Namespace
