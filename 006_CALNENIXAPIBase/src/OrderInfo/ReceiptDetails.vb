' Builds a bindable list of refundable receipt details for an order that is being cancelled or for
' one order line that is being returned. Each constructor stores the order, the cancellation or
' return, and the business context, then builds the list. GetReceiptsForOrder collects the
' distinct receipts paid against the chosen lines. PopulateReceiptDetailsCollection then turns
' each receipt into a ReceiptDetail carrying amounts, exchange rates, payor address and card or
' PayPal data, and attaches per-line ReceiptOrderDetails. The _ReturnMode flag chooses between
' return logic and cancellation logic everywhere, so _oReturn or _Cancellation must be set to
' match it.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Constants
Imports CALNENIX.Enumerations
Imports CALNENIX.SqlObjects
Imports CALNENIX.Common.Utilities

Namespace OrderInfo

<Serializable()> _
<Description("Cancellations")> _
<ListBindable(True)> _
<Bindable(True)> _
<Category("CALNENIX")> _
Public Class ReceiptDetails
    Inherits BindingList(Of CALNENIX.API.Core.ICancellationReceiptDetail)
    Implements ICancellationReceiptDetails
 
#Region "Constructors"
    ''' <summary>
    ''' Cancellation constructor for all lines of the order: _LineNos stays Nothing and the line
    ''' number defaults to 0, so receipts from every order line are gathered.
    ''' </summary>
    Public Sub New(ByRef Cancellation As ICancellation, ByVal OrderMaster As IOrderMaster)
        Try
            _BusinessContext = New BusinessContext(OrderMaster.Container.BusinessContext.OrgId, _
                                                   OrderMaster.Container.BusinessContext.OrgUnitId)
            _OrderMaster = OrderMaster
            _Cancellation = Cancellation
            CreateReceiptDetails(OrderMaster.OrderNumber)
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Cancellation constructor limited to the given line numbers; they are kept as strings and
    ''' converted with CInt when receipts and amounts are computed, so each entry must be a numeric
    ''' string.
    ''' </summary>
    Public Sub New(ByRef Cancellation As ICancellation, ByVal OrderMaster As IOrderMaster, ByVal LineNos() As String)
        Try
            _BusinessContext = New BusinessContext(OrderMaster.Container.BusinessContext.OrgId, _
                                                   OrderMaster.Container.BusinessContext.OrgUnitId)
            _OrderMaster = OrderMaster
            _Cancellation = Cancellation
            _LineNos = LineNos
            CreateReceiptDetails(OrderMaster.OrderNumber)
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Return constructor for a single order line: _ReturnMode is set before the list is built, so
    ''' every helper takes the return branch and reads _oReturn instead of _Cancellation.
    ''' </summary>
    Public Sub New(ByVal oReturn As IReturn, ByVal OrderMaster As IOrderMaster, ByVal OrderLineNumber As Integer)
        Try
            _BusinessContext = New BusinessContext(OrderMaster.Container.BusinessContext.OrgId,
                                                   OrderMaster.Container.BusinessContext.OrgUnitId)
            _OrderMaster = OrderMaster
            _oReturn = oReturn
            _ReturnMode = True
            CreateReceiptDetails(OrderMaster.OrderNumber, OrderLineNumber)
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Sub
#End Region


#Region "Helpers"
    ''' <summary>
    ''' Optional line number 0 means all lines unless _LineNos is set; a positive number restricts
    ''' the work to that line.
    ''' </summary>
    Private Sub CreateReceiptDetails(OrderNo As String, Optional OrderLineNumber As Integer = 0)
        PopulateReceiptDetailsCollection(OrderNo, OrderLineNumber)
    End Sub

    ''' <summary>
    ''' Creates one ReceiptDetail per distinct receipt. Amounts, refund defaults, payor, card and
    ''' PayPal fields are filled first; the detail is then added to this list, which sets its
    ''' Container, and its per-line breakdown is attached after that.
    ''' </summary>
    Private Sub PopulateReceiptDetailsCollection(OrderNo As String, OrderLineNumber As Integer)
        Dim oActualReceipts As IARReceipts = GetReceiptsForOrder(OrderLineNumber)

        For Each oActualReceipt As IARReceipt In oActualReceipts
            Dim x As Integer
            Dim TotalAmount As Decimal = 0
            With oActualReceipt
                Dim RDetail As ReceiptDetail = New ReceiptDetail(_OrderMaster, _ReturnMode)
                With RDetail
                    .ReceiptNo = oActualReceipt.ReceiptNumber
                    .PayorMasterCustomerID = oActualReceipt.MasterCustomerId
                    .PayorSubCustomerID = oActualReceipt.SubCustomerId
                    .ReceiptDate = oActualReceipt.ReceiptDate
                    .ReceiptTypeCode = oActualReceipt.ReceiptTypeCode.Code
                    .ReceiptAmount = oActualReceipt.ActualDepositAmount
                    .BaseEquivalentRefundAmount = oActualReceipt.BaseDepositAmount

                    ' Looks up the current rate from the organisation currency to the receipt
                    ' currency for the receipt's rate date; if the cache has no such rate, 1 is
                    ' used so the detail still gets a value.
                    Dim ReceiptExchangeRate As IApplicationExchangeRate = CachedApplicationData.ApplicationDataCache.ExchangeRate(_OrderMaster.OrganizationInfo.CurrencyCodeString, oActualReceipt.CurrencyCode, oActualReceipt.XrateDate)
                    If (Not ReceiptExchangeRate Is Nothing) Then
                        .CurrentExchangeRate = ReceiptExchangeRate.Xrate
                    Else
                        .CurrentExchangeRate = 1
                    End If
                    .CurrencyCode = oActualReceipt.CurrencyCode
                    .ExchangeRate = oActualReceipt.Xrate
                    .ExchangeRateDate = oActualReceipt.XrateDate

                    ' The available amount is the negated sum of payments on this receipt. With an
                    ' explicit line list, the lines are summed first: lines "1" and "3" with
                    ' payments of -30 and -20 give -50, so 50 is available.
                    If (Not _LineNos Is Nothing AndAlso _LineNos.Length > 0) Then
                        For x = 0 To _LineNos.Length - 1
                            TotalAmount = TotalAmount + GetAmountAvailabelForReceipt(oActualReceipt.ReceiptNumber, CInt(_LineNos(x)), False)
                        Next
                        .ActualAmountAvailable = TotalAmount * -1
                    Else
                        ' With no line list, OrderLineNumber 0 sums every transaction on the
                        ' receipt across the order, and a positive value sums only that line.
                        .ActualAmountAvailable = GetAmountAvailabelForReceipt(oActualReceipt.ReceiptNumber, OrderLineNumber, False) * -1
                    End If

                    'ReceiptDetail.ActualRefundAmount uses ActualAmountAvailable to initialize itself when new.  Therefore, it must follow ActualAmountAvailable
                    If (_ReturnMode = False) Then
                        ' For a cancellation, the refund and payment amounts are preset to the
                        ' full available amount only when a refund is requested; otherwise they
                        ' keep whatever ReceiptDetail initialises them to.
                        If (Me._Cancellation.IsCreateRefund) Then
                            ' Recompute is switched off while the refund amount is assigned and
                            ' switched back on afterwards, so later edits see it enabled.
                            .IsRecomputeRefundAmount = False
                            .ActualRefundAmount = .ActualAmountAvailable
                            .PaymentAmount = .ActualAmountAvailable ' Assuming a single payment for each receipt
                            .IsRecomputeRefundAmount = True
                        End If
                    Else
                        ' Returns always preset the refund to the full available amount, with the
                        ' same recompute switching.
                        .IsRecomputeRefundAmount = False
                        .ActualRefundAmount = .ActualAmountAvailable
                        .IsRecomputeRefundAmount = True
                    End If

                    .ReceiptStatusCode = oActualReceipt.ReceiptStatusCodeString
                    .PayorName = oActualReceipt.PayorCustomer.LabelName

                    .RefundToAddressTypeCode = oActualReceipt.PayorCustomer.PrimaryAddress.AddressTypeCodeString
                    .RefundToAddressID = oActualReceipt.PayorCustomer.PrimaryAddress.CustomerAddressId
                    .PayorAddress = oActualReceipt.PayorCustomer.PrimaryAddress.AddressLabel

                    ' A receipt with neither a card reference nor a PayPal transaction ID is
                    ' treated as a plain receipt, and every card field is blanked so no stale
                    ' values remain.
                    If (oActualReceipt.CCReference.Length = 0 AndAlso oActualReceipt.PaypalTransactionId.Length = 0) Then
                        .IsCCReceipt = False
                        .CreditCardNo = ""
                        .CCExpDate = DateTime.MinValue
                        .CCName = ""
                        .CCAddress = ""
                        .CCCity = ""
                        .CCState = ""
                        .CCPostalCode = ""
                        .CCCountryCode = ""
                    Else
                        ' A receipt can be flagged as a card receipt, a PayPal receipt or both.
                        ' The card number and expiry are copied only for card receipts, while the
                        ' name and address fields are copied in either case.
                        .IsCCReceipt = oActualReceipt.CCReference.Length > 0
                        .IsPayPalReceipt = oActualReceipt.PaypalTransactionId.Length > 0
                        If .IsCCReceipt Then
                            .CreditCardNo = oActualReceipt.CCReferenceDecrypted
                            .CCExpDate = oActualReceipt.CCExpirationDate
                        End If

                        .CCName = oActualReceipt.CCName
                        .CCAddress = oActualReceipt.CCAddress1
                        .CCCity = oActualReceipt.CCCity
                        .CCState = oActualReceipt.CCState
                        .CCPostalCode = oActualReceipt.CCPostalCode
                        .CCCountryCode = oActualReceipt.CCCountryCode

                        'Retrieve the original CC transaction number and add it to our receipt detail.
                        .OriginalCCAuthReference = GetOriginalCCAuthReference(oActualReceipt.ReceiptNumber, .OriginalCCAuthRequestType, .OriginalCCAuthToken)

                        ' When no original authorisation is found for a card receipt, a forced
                        ' refund is attempted. If the payment handler allows it, a matching stored
                        ' card profile reference is used and the request type is marked
                        ' "CUSTOMER-PROFILE", but only when a profile was found.
                        If String.IsNullOrEmpty(.OriginalCCAuthReference) AndAlso .IsCCReceipt Then
                            .AllowForcedRefund = GetAllowForcedRefund(oActualReceipt)
                            If .AllowForcedRefund Then
                                .OriginalCCAuthReference = GetPayorCustomerCreditCardProfileReference(oActualReceipt)
                                If Not String.IsNullOrEmpty(.OriginalCCAuthReference) Then
                                    .OriginalCCAuthRequestType = "CUSTOMER-PROFILE"
                                End If
                            End If
                        End If
                    End If

                    ' Check fields get default values for a refund by check: the order number goes
                    ' in the note, and the check is not precut or presettled.
                    .CheckNotes = "Refund for order " & _OrderMaster.OrderNumber
                    .CheckNumber = ""
                    .IsPresettled = False
                    .IsCheckPreCut = False
                    ' The detail is linked to whichever owner matches the mode, so only one of
                    ' OrderReturn or Cancellation is set.
                    If _ReturnMode = True Then
                        .OrderReturn = _oReturn
                    Else
                        .Cancellation = _Cancellation
                    End If

                    ' Add is the overload below, so the detail's Container is set to this list
                    ' before its order details are attached.
                    Me.Add(RDetail)
                    'Get Individual Order Receipt Collection
                    Dim ReceiptOrderDetails As ReceiptOrderDetails = GetOrderReceiptDetails(.ReceiptNo)
                    .ReceiptOrderDetails = ReceiptOrderDetails
                End With
            End With
        Next
    End Sub

    ''' <summary>
    ''' Calls a stored procedure to fetch the original card authorisation for a receipt. It returns
    ''' the reference and passes the request type and token back through ByRef. All three are reset
    ''' to empty first, so the caller gets empty strings when the call fails or returns nothing.
    ''' </summary>
    Private Function GetOriginalCCAuthReference(ReceiptNo As Long, ByRef RequestType As String, ByRef AuthToken As String) As String
        Dim Reference As String = String.Empty
        Dim Request As IStoredProcedureRequest
        Dim Response As IQueryResult
        RequestType = String.Empty
        AuthToken = String.Empty

        Request = New StoredProcedureRequest("usp_GetOriginalCreditCardReferenceForRefund")
        With Request.InvocationParameters
            .Add(New StoredProcedureParameterItem("ip_receipt_no", ReceiptNo, ParameterDirection.Input))
            .Add(New StoredProcedureParameterItem("op_request_type_code", RequestType, ParameterDirection.Output))
            .Add(New StoredProcedureParameterItem("op_request_reference", Reference, ParameterDirection.Output))
            .Add(New StoredProcedureParameterItem("op_request_token", AuthToken, ParameterDirection.Output))
        End With

        ' Output parameters come back as rows in a "ParameterReturnValues" table. Each row holds
        ' the parameter name in column 0 and its value in column 1.
        Response = App.Execute(New QueryRequest(Request, Nothing))

        If (Response.Success) Then
            If Not Response.DataSet Is Nothing AndAlso Not Response.DataSet.Tables("ParameterReturnValues") Is Nothing Then
                For Each dr As DataRow In Response.DataSet.Tables("ParameterReturnValues").Rows
                    ' Rows with fewer than two columns or with a null name or value are skipped.
                    ' Names are matched by suffix, so any prefix on the returned parameter name is
                    ' ignored.
                    If (dr.ItemArray.Length > 1 AndAlso dr(0) IsNot DBNull.Value AndAlso dr(1) IsNot DBNull.Value) Then
                        If (dr(0).ToString().EndsWith("request_type_code")) Then
                            RequestType = dr(1).ToString()
                        ElseIf (dr(0).ToString().EndsWith("request_reference")) Then
                            Reference = dr(1).ToString()
                        ElseIf (dr(0).ToString().EndsWith("request_token")) Then
                            AuthToken = dr(1).ToString()
                        End If
                    End If
                Next
            End If
        End If

        Return Reference
    End Function

    ''' <summary>
    ''' Asks the card processing interface whether the receipt's payment handler and merchant allow
    ''' a refund without an original authorisation.
    ''' </summary>
    Private Function GetAllowForcedRefund(Receipt As IARReceipt) As Boolean
        Dim CCI As ICCProcessingInterface = New CCProcessingInterface()
        Return CCI.IsForcedRefundAllowed(Receipt.BatchDetailInfo.PaymentHandlerString, Receipt.BatchDetailInfo.MerchantId)
    End Function

    ''' <summary>
    ''' Searches the payor's stored card profiles for one with the same card reference, payment
    ''' handler and merchant, and returns the first usable profile reference, or an empty string
    ''' when none is usable.
    ''' </summary>
    Private Function GetPayorCustomerCreditCardProfileReference(Receipt As IARReceipt) As String
        Dim Reference As String = String.Empty
        Dim ProfileValidPeriodDays As Integer
        With Receipt
            For Each oProfile As Global.CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile In .PayorCustomer.CustomerCreditCardProfiles
                If oProfile.CCReference = .CCReference AndAlso
                        oProfile.PaymentHandlerString = .BatchDetailInfo.PaymentHandlerString AndAlso
                        oProfile.MerchantId = .BatchDetailInfo.Vendor Then
                    ' The handler's CREDIT_CARD_PROFILE_VALID_PERIOD parameter sets how long a
                    ' profile is valid. "ALWAYS" accepts any matching profile. Otherwise it is
                    ' read as a number of days, and a non-numeric value falls back to 1 day.
                    Dim ProfileValidPeriod As String = InterfaceParameters.GetParamValue(oProfile.PaymentHandlerString, "CREDIT_CARD_PROFILE_VALID_PERIOD")
                    If ProfileValidPeriod <> "ALWAYS" Then
                        If (Not Integer.TryParse(ProfileValidPeriod, ProfileValidPeriodDays)) Then
                            ProfileValidPeriodDays = 1
                        End If
                    End If
                    ' A profile that is not "ALWAYS" must be of type SALE and still within its
                    ' period. With a period of "30", a profile dated on the 10th is accepted until
                    ' server time reaches the 40th day.
                    If ProfileValidPeriod = "ALWAYS" OrElse
                            (oProfile.ProfileReferenceType = "SALE" AndAlso
                            oProfile.ProfileDate.AddDays(ProfileValidPeriodDays) > App.ServerDateTime) Then
                        Reference = oProfile.ProfileReference
                        Exit For
                    End If
                End If
            Next
        End With
        Return Reference
    End Function

    ''' <summary>
    ''' Gathers the receipts to refund in one of three ways: from the explicit line list, from every
    ''' order line when OrderLineNumber is 0, or from a single positive line. Receipt numbers are
    ''' deduplicated across lines. A negative line number with no list returns the empty collection.
    ''' </summary>
    Private Function GetReceiptsForOrder(OrderLineNumber As Integer) As IARReceipts
        Dim x As Integer
        Dim oReceipts As IARReceipts = GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARReceipts")
        If Not _LineNos Is Nothing AndAlso _LineNos.Length > 0 Then
            For x = 0 To _LineNos.Length - 1
                Dim oDetail As IOrderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", CInt(_LineNos(x)))
                Dim oReceiptsTemp As IARReceipts = GetReceiptInfoForDetail(oDetail)
                For Each ARR As IARReceipt In oReceiptsTemp
                    If oReceipts.FindObject("ReceiptNumber", ARR.ReceiptNumber) Is Nothing Then
                        oReceipts.Add(ARR)
                    End If
                Next
            Next
        ElseIf (OrderLineNumber = 0) Then
            Dim oReceiptsTemp As IARReceipts = GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARReceipts")
            For Each od As IOrderDetail In _OrderMaster.Details
                Dim oDetail As IOrderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", od.OrderLineNumber)
                oReceiptsTemp = GetReceiptInfoForDetail(oDetail)
                For Each ARR As IARReceipt In oReceiptsTemp
                    If oReceipts.FindObject("ReceiptNumber", ARR.ReceiptNumber) Is Nothing Then
                        oReceipts.Add(ARR)
                    End If
                Next
            Next
        ElseIf (OrderLineNumber > 0) Then
            Dim oDetail As IOrderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNumber)
            ' For a single line, the per-detail collection is returned as is;
            ' GetReceiptInfoForDetail already keeps receipt numbers unique.
            oReceipts = GetReceiptInfoForDetail(oDetail)
        End If

        Return oReceipts
    End Function

    ''' <summary>
    ''' Returns the receipts behind one order line's transactions of type "1" or "3" that have a
    ''' receipt number and still have a positive amount available for that line. Each receipt
    ''' appears once.
    ''' </summary>
    Private Function GetReceiptInfoForDetail(ByVal oDetail As IOrderDetail) As IARReceipts
        Dim x As Integer
        Dim oReceipts As IARReceipts = GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARReceipts")

        ' Returns scan the line's transactions in stored order; cancellations scan them sorted by
        ' date and receipt number.
        If (_ReturnMode = True) Then
            For Each oTrans As IARTransaction In oDetail.OrderTransactions
                If (oDetail.OrderLineNumber = oTrans.OrderLineNumber) AndAlso
                    (StringsEqual(oTrans.TransactionTypeCodeString, "1") OrElse
                    StringsEqual(oTrans.TransactionTypeCodeString, "3")) Then
                    'ROI should verify that there is an Amount Available for refund.
                    'If there is, that transaction needs to be added to the Refund Objects Receipt Details collection.
                    If oTrans.ReceiptNumber > 0 Then
                        Dim RemainingBalance As Decimal = GetAmountAvailabelForReceipt(oTrans.ReceiptNumber, oDetail.OrderLineNumber, False) * -1
                        If RemainingBalance > 0 Then
                            If oReceipts.Count > 0 Then
                                If oReceipts.FindObject("ReceiptNumber", oTrans.ReceiptNumber) Is Nothing Then
                                    oReceipts.Add(oTrans.ReceiptInfo)
                                End If
                            Else
                                oReceipts.Add(oTrans.ReceiptInfo)
                            End If
                        End If
                    End If
                End If
            Next
        Else
            ' This pass repeats for each cancellation detail, but the receipt-number check keeps a
            ' receipt from being added twice.
            For Each CanDetail As ICancellationDetail In _Cancellation.Details
                Dim oTransList As List(Of IBusinessObject) = SortCollection(oDetail)
                For x = 0 To oTransList.Count - 1
                    Dim oTrans As IARTransaction = CType(oTransList(x), IARTransaction)
                    If (Not oTrans Is Nothing) AndAlso
                        (oDetail.OrderLineNumber = oTrans.OrderLineNumber) AndAlso
                        (StringsEqual(oTrans.TransactionTypeCodeString, "1") OrElse
                        StringsEqual(oTrans.TransactionTypeCodeString, "3")) Then
                        'ROI should verify that there is an Amount Available for refund.
                        'If there is, that transaction needs to be added to the Refund Objects Receipt Details collection.
                        If oTrans.ReceiptNumber > 0 Then
                            Dim RemainingBalance As Decimal = GetAmountAvailabelForReceipt(oTrans.ReceiptNumber, oDetail.OrderLineNumber, False) * -1
                            If RemainingBalance > 0 Then
                                If oReceipts.Count > 0 Then
                                    If oReceipts.FindObject("ReceiptNumber", oTrans.ReceiptNumber) Is Nothing Then
                                        oReceipts.Add(oTrans.ReceiptInfo)
                                    End If
                                Else
                                    oReceipts.Add(oTrans.ReceiptInfo)
                                End If
                            End If
                        End If
                    End If
                Next
            Next
        End If
        Return oReceipts
    End Function

    ''' <summary>
    ''' Sorts the line's transactions by transaction date and then by receipt number, both
    ''' ascending. The array order sets which key is primary.
    ''' </summary>
    Private Function SortCollection(ByVal oDetail As IOrderDetail) As List(Of IBusinessObject)
        Dim sorters(1) As ISortPropertyInfo ' Order is important for list sorted list
        sorters(0) = New SortPropertyInfo("TransactionDate", SortDirection.Ascending)
        sorters(1) = New SortPropertyInfo("ReceiptNumber", SortDirection.Ascending)
        Return oDetail.OrderTransactions.GetSortedList(sorters)
    End Function

    ''' <summary>
    ''' Sums the amounts recorded against a receipt across all order transactions, limited to one
    ''' line when OrderLineNo is positive. IsOrderLevel chooses ActualAmount over PaymentAmount.
    ''' Callers negate the result, so payments of -40 and -10 on receipt 5001 yield an available
    ''' amount of 50.
    ''' </summary>
    Private Function GetAmountAvailabelForReceipt(RecieptNo As Long, OrderLineNo As Integer, IsOrderLevel As Boolean) As Decimal
        Dim PaidAmt As Decimal = 0.0
        Dim OriginalAmount As Decimal = 0.0

        For Each trns As IARTransaction In _OrderMaster.Transactions
            With trns
                If (OrderLineNo > 0) Then
                    If (.ReceiptNumber = RecieptNo AndAlso .OrderLineNumber = OrderLineNo) Then
                        If (IsOrderLevel) Then
                            PaidAmt = PaidAmt + .ActualAmount
                        Else
                            PaidAmt = PaidAmt + .PaymentAmount
                        End If
                    End If
                Else
                    If (.ReceiptNumber = RecieptNo) Then
                        If (IsOrderLevel) Then
                            PaidAmt = PaidAmt + .ActualAmount
                        Else
                            PaidAmt = PaidAmt + .PaymentAmount
                        End If
                    End If
                End If
            End With
        Next
        Return PaidAmt ' Negative amount
    End Function

    Private Function GetAdjustedAmountForReceipt(OrderLineNumber As Integer, AvailableAmount As Decimal) As Decimal
        Dim CancellationReceiptAmt As Decimal = 0.0
        For Each CDetail As CancellationDetail In _Cancellation.Details
            If (OrderLineNumber > 0) Then
                If (CDetail.OrderLineNo = OrderLineNumber) Then
                    If (CDetail.OrderAdjustment >= AvailableAmount) Then
                        CancellationReceiptAmt = AvailableAmount
                    Else
                        CancellationReceiptAmt = AvailableAmount - CDetail.OrderAdjustment
                    End If
                End If
            Else
                CancellationReceiptAmt = CancellationReceiptAmt + CDetail.OrderAdjustment
            End If
        Next
        If (OrderLineNumber > 0) Then
            If (CancellationReceiptAmt >= AvailableAmount) Then
                CancellationReceiptAmt = AvailableAmount
            Else
                CancellationReceiptAmt = AvailableAmount - CancellationReceiptAmt
            End If
        End If
        Return CancellationReceiptAmt
    End Function

    ''' <summary>
    ''' Builds the per-line breakdown of one receipt: a single entry for the line being returned, or
    ''' one entry per cancellation detail line. In cancellation mode, lines with no qualifying
    ''' transaction on that receipt are left out.
    ''' </summary>
    Private Function GetOrderReceiptDetails(ReceiptNo As Long) As ReceiptOrderDetails
        Dim rod As ReceiptOrderDetail
        Dim ReceiptOrderDetails As ReceiptOrderDetails = New ReceiptOrderDetails(BusinessContext.OrgId, BusinessContext.OrgUnitId)
        If (_ReturnMode) Then
            rod = SetReceiptDetailValues(_oReturn.LineToBeReturned, ReceiptNo)
            ReceiptOrderDetails.Add(rod)
        Else
            For Each cd As ICancellationDetail In _Cancellation.Details
                rod = SetReceiptDetailValues(cd.OrderLineNo, ReceiptNo)
                If Not rod Is Nothing Then
                    ReceiptOrderDetails.Add(rod)
                End If
            Next
        End If
        Return ReceiptOrderDetails
    End Function

    ''' <summary>
    ''' Finds the order line and scans its transactions for this receipt with type "1" or "3". Each
    ''' match creates a new ReceiptOrderDetail, so when several match, the values come from the last
    ''' one. Returns Nothing when none match.
    ''' </summary>
    Private Function SetReceiptDetailValues(OrderLineNo As Integer, ReceiptNo As Long) As ReceiptOrderDetail
        Dim ReceiptOrderDetail As ReceiptOrderDetail = Nothing
        ' The line number must exist in the order details, because the lookup result is
        ' dereferenced without a check.
        Dim OrderDetail As IOrderDetail = _OrderMaster.Details.FindObject("OrderLineNumber", OrderLineNo)
        For Each oTrans As IARTransaction In OrderDetail.OrderTransactions
            If oTrans.ReceiptNumber = ReceiptNo Then
                If (StringsEqual(oTrans.TransactionTypeCodeString, "1") OrElse
                   StringsEqual(oTrans.TransactionTypeCodeString, "3")) Then
                    ReceiptOrderDetail = New ReceiptOrderDetail(Me._ReturnMode)
                    With ReceiptOrderDetail
                        If (_ReturnMode = False) Then
                            .CurrentCancellationObject = _Cancellation.FindCancellationObject(OrderDetail.OrderLineNumber)
                        Else
                            .OrderReturn = _oReturn
                        End If
                        .ReceiptNo = ReceiptNo
                        .OrderNumber = OrderDetail.OrderNumber
                        .OrderLineNumber = OrderDetail.OrderLineNumber
                        .CurrencyCode = oTrans.ActualCurrencyCode
                        .BillMasterCustomerID = oTrans.BillMasterCustomerId
                        .BillSubCustomerID = oTrans.BillSubCustomerId
                        .ShipMasterCustomerID = oTrans.ShipMasterCustomerId
                        .ShipSubCustomerID = oTrans.ShipSubCustomerId
                        ' Uses ActualAmount instead of PaymentAmount, and is limited to this line
                        ' only.
                        .ActualAmountAvailable = GetAmountAvailabelForReceipt(ReceiptNo, OrderDetail.OrderLineNumber, True) * -1

                        'ReceiptDetail.ActualRefundAmount uses ActualAmountAvailable to initialize itself when new.  Therefore, it must follow ActualAmountAvailable
                        .IsRecomputeRefundAmount = False
                        .ActualRefundAmount = .ActualAmountAvailable
                        .IsRecomputeRefundAmount = True
                        ' For a cancellation without a refund, the refund amount set just above is
                        ' overwritten with zero, again with recompute switched off during the
                        ' assignment.
                        If (_ReturnMode = False) AndAlso (_Cancellation.IsCreateRefund = False) Then
                            .IsRecomputeRefundAmount = False
                            .ActualRefundAmount = Decimal.Zero
                            .IsRecomputeRefundAmount = True
                        End If

                        .LineStatusCode = OrderDetail.LineStatusCodeString
                        .OrderDescription = OrderDetail.Description
                        .Subsystem = OrderDetail.Subsystem
                        .OrderCurrencyCode = OrderDetail.CurrencyCode
                        .OrderExchangeRate = OrderDetail.Xrate
                        .OrderExchangeRateDate = OrderDetail.XrateDate
                        .ProductTypeCode = OrderDetail.ProductTypeCodeString
                        .ProductID = OrderDetail.ProductId

                        ' An order line with no invoice gets an empty invoice number and
                        ' Date.MinValue instead of its invoice date.
                        If OrderDetail.InvoiceNumber.Length = 0 Then
                            .InvoiceNumber = ""
                            .InvoiceDate = Date.MinValue
                        Else
                            .InvoiceNumber = OrderDetail.InvoiceNumber
                            .InvoiceDate = OrderDetail.InvoiceDate
                        End If
                    End With
                End If
            End If
        Next
        Return ReceiptOrderDetail
    End Function

    ''' <summary>
    ''' Disposing only clears the list of receipt details.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Clear()
    End Sub

    Public Sub Reset() Implements ICancellationReceiptDetails.Reset
        Call Clear()
    End Sub

    ''' <summary>
    ''' Sets the item's Container to this list before adding it, so every item added through the
    ''' interface points back to its owning collection.
    ''' </summary>
    Public Overloads Sub Add(oReceiptDetail As ICancellationReceiptDetail) Implements ICancellationReceiptDetails.Add
        oReceiptDetail.Container = Me
        MyBase.Add(oReceiptDetail)
    End Sub

    ''' <summary>
    ''' Reads by position and throws a warning-level CalnenixException for an index outside 0 to
    ''' Count - 1, instead of the base list's exception.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(Index As Integer) As ICancellationReceiptDetail Implements ICancellationReceiptDetails.Item
        Get
            If (Index >= 0 And Index < Count) Then
                Return Items(Index)
            Else
                Throw New CALNENIX.Exceptions.CalnenixException("Invalid Index Specified.", CALNENIX.Exceptions.CALNENIXExceptionSeverityLevel.Warning)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creates an empty list with only the business context set. No order, cancellation or return
    ''' is stored, and no receipts are loaded.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
    End Sub

    Public ReadOnly Property BusinessContext() As BusinessContext Implements ICancellationReceiptDetails.BusinessContext
        Get
            Return _BusinessContext
        End Get
    End Property
#End Region

#Region "Declarations"
    ''' <summary>
    ''' Set only by the return constructor; read only when _ReturnMode is True.
    ''' </summary>
    Dim _oReturn As IReturn
    Dim _OrderMaster As IOrderMaster
    ''' <summary>
    ''' Set only by the cancellation constructors; read in every non-return branch.
    ''' </summary>
    Dim _Cancellation As ICancellation
    ''' <summary>
    ''' Optional subset of order line numbers as numeric strings; when it is Nothing or empty, the
    ''' line-number argument decides which lines are used.
    ''' </summary>
    Dim _LineNos() As String
    ''' <summary>
    ''' True only when built from a return; decides the branch taken by every helper.
    ''' </summary>
    Dim _ReturnMode As Boolean
    Dim _BusinessContext As BusinessContext
#End Region

End Class

End Namespace
