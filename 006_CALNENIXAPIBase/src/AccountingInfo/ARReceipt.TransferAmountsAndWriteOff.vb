' Works out how much of an AR receipt moves from one order to another, locks the deferred credit
' card transfer once it has been used, and reconciles the receipt amount with its transactions.
' ComputeXferFromAmounts walks the source order's AR rows for this receipt and fills
' _XferFromTransferBaseAmount and _XferFromTransferDeferredCCBaseAmount. ComputeXferToAmounts must
' run after it, because it spreads _XferFromTransferBaseAmount over the target order's line
' balances and writes the result to XferToTransferAmt. Several overridden setters change read-only
' flags or split a negative balance, then raise a Reset list-changed event on the owning
' ARReceipts container. Cached lookups and direct queries back the checks, and AmountChecks
' creates, adjusts or removes a zero-prefixed unapplied transaction to cover any difference.
Imports System.Drawing
Imports System.Text
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.Common

Namespace AccountingInfo
Partial Public Class ARReceipt
    Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt


    Private Sub ComputeXferFromAmounts()

        Dim ARTransactions As IARTransactions = Nothing
        Dim ARTransaction As IARTransaction = Nothing
        Dim TransferAmountAvaliable As Decimal
        Dim DeferredCCAmountAvaliable As Decimal
        Dim OrderLineNumberTo As Integer
        Dim OrderDetail As IOrderDetail
        Dim OrderMasters As IOrderMasters = Nothing

        OrderDetail = Nothing
        ' Assigning Nothing to an Integer gives 0.
        OrderLineNumberTo = Nothing
        TransferAmountAvaliable = Me.XferFromTransferAmt
        DeferredCCAmountAvaliable = Me.XferFromDeferredCCTransferAmt

        ' With no source order the method returns before the two base fields are reset, so they
        ' keep whatever values they held before.
        If Me.XferOrderNumberFrom = "" Then
            Return
        Else
            OrderMasters = GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")
            OrderMasters.Fill(Me.XferOrderNumberFrom)
            ' The cut-off is the OrderLineNumber of the last detail of the first filled order.
            ' This needs the order to exist and to have at least one detail.
            OrderLineNumberTo = OrderMasters(0).Details(OrderMasters(0).Details.Count - 1).OrderLineNumber
        End If


        'Duplicate the GetTransactionsForReceipt() call here - does not make sense to call it when the others calls it
        'as they have a different where clause.
        ARTransactions = GetCollection(NamespaceEnum.AccountingInfo, "ARTransactions")

        With ARTransactions
            .Filter.Add("OrderNumber", Me.XferOrderNumberFrom)
            .Fill()
        End With
        ' Returning here also leaves the base fields unreset.
        If ARTransactions.Count <= 0 Then
            Return
        End If

        ' The fields are reset only once rows are known to exist, because the loop below adds to
        ' them.
        _XferFromTransferBaseAmount = 0
        _XferFromTransferDeferredCCBaseAmount = 0
        For ctr As Integer = 0 To ARTransactions.Count - 1
            ARTransaction = ARTransactions(ctr)

            ' Rows of any type code other than these four are skipped before the receipt check.
            If Not StringsEqual(ARTransaction.TransactionTypeCodeString, "1") AndAlso _
            Not StringsEqual(ARTransaction.TransactionTypeCodeString, "2") AndAlso _
             Not StringsEqual(ARTransaction.TransactionTypeCodeString, "3") AndAlso _
            Not StringsEqual(ARTransaction.TransactionTypeCodeString, "9") Then
                Continue For
            End If

            ' Only rows belonging to this receipt count toward the transfer.
            If ARTransaction.ReceiptNumber <> Me.ReceiptNumber Then Continue For


            Select Case ARTransaction.TransactionTypeCodeString
                'pdb 7037, also included unapplied and writeoff transactions
                Case "1", "2", "3"
                    ' The budget grows by ActualAmount while whole earlier lines are absorbed.
                    ' When ActualAmount is negative this shrinks the budget.
                    If TransferAmountAvaliable > ARTransaction.ActualAmount Then
                        If ARTransaction.OrderLineNumber < OrderLineNumberTo Then
                            _XferFromTransferBaseAmount += (-1 * ARTransaction.BaseAmount)
                            TransferAmountAvaliable += ARTransaction.ActualAmount
                        Else
                            ' On the last line or later, the remaining budget is converted at the
                            ' row's rate and the running total is rounded in base currency.
                            _XferFromTransferBaseAmount += (TransferAmountAvaliable / ARTransaction.Xrate)
                            _XferFromTransferBaseAmount = Common.Currency.Round(_XferFromTransferBaseAmount, BaseCurrency)
                            TransferAmountAvaliable = 0
                        End If
                    Else
                        ' Rounding here uses the row's actual currency code, not BaseCurrency.
                        _XferFromTransferBaseAmount += Common.Currency.Round((TransferAmountAvaliable / ARTransaction.Xrate), ARTransaction.ActualCurrencyCode)
                        Exit For
                    End If
                Case "9"
                    ' This mirrors the branch above, using the deferred budget and field for type
                    ' 9 rows.
                    If DeferredCCAmountAvaliable > ARTransaction.ActualAmount Then
                        If ARTransaction.OrderLineNumber < OrderLineNumberTo Then
                            _XferFromTransferDeferredCCBaseAmount += (-1 * ARTransaction.BaseAmount)
                            DeferredCCAmountAvaliable += ARTransaction.ActualAmount
                        Else
                            _XferFromTransferDeferredCCBaseAmount += (DeferredCCAmountAvaliable / ARTransaction.Xrate)
                            _XferFromTransferDeferredCCBaseAmount = Common.Currency.Round(_XferFromTransferDeferredCCBaseAmount, BaseCurrency)
                            DeferredCCAmountAvaliable = 0
                        End If
                    Else
                        _XferFromTransferDeferredCCBaseAmount += Common.Currency.Round((DeferredCCAmountAvaliable / ARTransaction.Xrate), ARTransaction.ActualCurrencyCode)
                        Exit For
                    End If

            End Select

        Next

        Return

    End Sub

    ''' <summary>
    ''' Spreads _XferFromTransferBaseAmount over the target order's lines in detail order, so
    ''' ComputeXferFromAmounts must already have run. Each line takes the smaller of the remainder
    ''' and its LineBalanceAmount, multiplied by that line's Xrate and rounded in its currency.
    ''' Example: remainder 150, balances 100 and 80, Xrate 1.2. Line one gives 120 and leaves 50;
    ''' line two gives 60 and leaves 0, for a total of 180. Lines after the remainder reaches zero
    ''' add 0.
    ''' </summary>
    Private Sub ComputeXferToAmounts()

        Dim TransferAmountNotAvaliable As Decimal
        Dim TransferAmountActuallyAvaliable As Decimal
        Dim OrderDetail As IOrderDetail
        Dim OrderMasters As IOrderMasters = Nothing

        OrderDetail = Nothing

        TransferAmountNotAvaliable = _XferFromTransferBaseAmount
        TransferAmountActuallyAvaliable = 0

        ' An empty target order leaves XferToTransferAmt unchanged.
        If Me.XferOrderNumberTo = "" Then
            Return
        Else
            OrderMasters = GetCollection(NamespaceEnum.OrderInfo, "OrderMasters")
            OrderMasters.Fill(Me.XferOrderNumberTo)
            ' The display mode is set before any LineBalanceAmount is read, so the balances come
            ' back in the Transaction mode.
            OrderMasters(0).AmountDisplayMode = CALNENIX.Enumerations.OrderInfo.CurrencyToDisplay.Transaction
            For ctr As Integer = 0 To OrderMasters(0).Details.Count - 1
                OrderDetail = OrderMasters(0).Details(ctr)

                ' A remainder exactly equal to the balance falls to the else branch, which gives
                ' the same total and zeroes the remainder.
                If (TransferAmountNotAvaliable > OrderDetail.LineBalanceAmount) Then
                    TransferAmountNotAvaliable -= (OrderDetail.LineBalanceAmount)
                    TransferAmountActuallyAvaliable += Common.Currency.Round((OrderDetail.LineBalanceAmount * OrderDetail.Xrate), OrderDetail.CurrencyCode)
                Else
                    TransferAmountActuallyAvaliable += Common.Currency.Round((TransferAmountNotAvaliable * OrderDetail.Xrate), OrderDetail.CurrencyCode)
                    TransferAmountNotAvaliable = 0
                End If

            Next
            ' Any amount beyond the sum of all line balances is still transferred, converted at
            ' the first detail's rate.
            If TransferAmountNotAvaliable > 0 Then
                OrderDetail = OrderMasters(0).Details(0)
                TransferAmountActuallyAvaliable += Common.Currency.Round((TransferAmountNotAvaliable * OrderDetail.Xrate), OrderDetail.CurrencyCode)
            End If
            ' Setting this property raises a Reset event through the overridden setter.
            Me.XferToTransferAmt = TransferAmountActuallyAvaliable
        End If

        Return

    End Sub

    ''' <summary>
    ''' A Reset event with index 0 makes bound lists reread every row. CType throws an
    ''' InvalidCastException if Container is set but is not an ARReceipts.
    ''' </summary>
    Public Overrides Property XferToTransferAmt() As Decimal
        Get
            Return MyBase.XferToTransferAmt
        End Get
        Set(ByVal value As Decimal)
            MyBase.XferToTransferAmt = value
            If Not Me.Container Is Nothing Then
                CType(Me.Container, ARReceipts).RaiseListChangedEvent(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Zero makes XferFromTransferAmt read-only; any other value, negative included, makes it
    ''' editable.
    ''' </summary>
    Public Overrides Property XferFromAvailForTransferAmt() As Decimal
        Get
            Return MyBase.XferFromAvailForTransferAmt
        End Get

        Set(ByVal value As Decimal)
            MyBase.XferFromAvailForTransferAmt = value
            Me.ReadOnly("XferFromTransferAmt") = (value = 0)
        End Set
    End Property

    Public Overrides Property XferFromDeferredCCAvailForTransferAmt() As Decimal
        Get
            Return MyBase.XferFromDeferredCCAvailForTransferAmt
        End Get

        Set(ByVal value As Decimal)
            'ONE TIME USE CHECK
            'For each Receipt, Deffered Avaibale for Transfer Amount Can be used once Only.

            If value > 0 Then
                ' The database check runs only for positive values, and a receipt that has already
                ' been transferred has its value forced to 0.
                If IsReceiptAlreadyTransferred Then
                    value = 0
                End If
            End If

            MyBase.XferFromDeferredCCAvailForTransferAmt = value
            ' The lock follows the stored value, so a value forced to 0 above also locks the
            ' field.
            Me.ReadOnly("XferFromDeferredCCTransferAmt") = (value = 0)

        End Set
    End Property

    ''' <summary>
    ''' Example with XferFromDeferredCCTransferAmt 80. A value of -50 stores -50 as not collected
    ''' and a balance of 0. A value of -100 stores -80 as not collected and a balance of -20. A
    ''' non-negative value, or no deferred amount, is stored as given with 0 not collected.
    ''' </summary>
    Public Overrides Property XferToBalanceAfterTransferAmt() As Decimal
        Get
            Return MyBase.XferToBalanceAfterTransferAmt
        End Get

        Set(ByVal value As Decimal)

            ' If the Net Amount Due After Transfer (API Property: XferToBalanceAfterTransferAmt) Is Less than 
            ' 0 (zero) (negative amount) and The Receipt being transferred has a Deffered CC Amount,
            ' The actual Balance Amount will be greater than the net amount Due Returned from the function call
            ' OrderObject.CalculateAmountDue ()
            ' The following validations maintain the Net Amount Due to be Greater than or Equal to Zero(0)
            ' Adjust both the Include Deferred CC amount
            If value < 0 AndAlso Me.XferFromDeferredCCTransferAmt > 0 Then
                If Me.XferFromDeferredCCTransferAmt >= Math.Abs(value) Then
                    MyBase.XferToDeferredAmountNotCollected = value
                    MyBase.XferToBalanceAfterTransferAmt = 0
                Else
                    MyBase.XferToDeferredAmountNotCollected = Me.XferFromDeferredCCTransferAmt * -1
                    MyBase.XferToBalanceAfterTransferAmt = value + Me.XferFromDeferredCCTransferAmt
                End If
            Else
                MyBase.XferToBalanceAfterTransferAmt = value
                MyBase.XferToDeferredAmountNotCollected = 0
            End If

            If Not Me.Container Is Nothing Then
                CType(Me.Container, ARReceipts).RaiseListChangedEvent(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.Reset, 0))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Queried once and held in the nullable field, so later reads reuse the first answer.
    ''' </summary>
    Public Overrides ReadOnly Property IsReceiptAlreadyTransferred() As Boolean
        Get
            If Not _IsReceiptAlreadyTransferred.HasValue Then
                _IsReceiptAlreadyTransferred = Me.IsSettlementNoReceordExists()
            End If

            Return _IsReceiptAlreadyTransferred.Value
        End Get
    End Property

    ''' <summary>
    ''' Joins CCP_REQ_ANS to ORDER_DEFERRED_RECEIPTS on authorization reference and receipt number.
    ''' It filters on a PRE-AUTH request type, the fixed settlement number, this receipt and the
    ''' source order, and reports whether any row matched.
    ''' </summary>
    Private Function IsSettlementNoReceordExists() As Boolean
        Dim req As ExistsRequest = New ExistsRequest("CCP_REQ_ANS")
        req.Tables.Add("CCP_REQ_ANS")
        req.Tables.Add("ORDER_DEFERRED_RECEIPTS")
        req.TableJoins.Add(New TableJoin("JoinColumns", "CCP_REQ_ANS", "ORDER_DEFERRED_RECEIPTS", JoinType.InnerJoin))
        req.TableJoins("JoinColumns").ColumnJoins.Add(New ColumnJoin("AUTH_REFERENCE", "DEFERRED_AUTH_REFERENCE"))
        req.TableJoins("JoinColumns").ColumnJoins.Add(New ColumnJoin("RECEIPT_no", "DEFERRED_RECEIPT_NO"))
        req.QueryParameters.Add("CCP_REQ_ANS", "REQ_TYPE_CODE", "REQ_TYPE_CODE", "PRE-AUTH")
        req.QueryParameters.Add("CCP_REQ_ANS", "SETTLEMENT_NO", "SETTLEMENT_NO", -100)
        req.QueryParameters.Add("CCP_REQ_ANS", "RECEIPT_NO", "RECEIPT_NO", Me.ReceiptNumber)
        req.QueryParameters.Add("ORDER_DEFERRED_RECEIPTS", "ORDER_NO", "ORDER_NO", Me.XferOrderNumberFrom)
        Dim qresult As IQueryResult = App.Execute(req)

        If qresult.Success Then
            Return (qresult.DataSet.Tables(0).Rows.Count > 0)
        End If

        ' Nothing in a Boolean function returns False, so a failed query reads as not transferred
        ' and is cached that way.
        Return Nothing
    End Function


    ''' <summary>
    ''' True only when the status code string equals C, the credit card flag is set, and the receipt
    ''' is either pre-settled or has a non-empty settlement number.
    ''' </summary>
    Public Overrides ReadOnly Property ReceiptChargedbackFlag() As Boolean
        Get
            Return StringsEqual(Me.ReceiptStatusCodeString, "C") AndAlso _
            Me.CreditCardFlag AndAlso ((Me.IsPreSettled) OrElse Me.CCSettlementNumber.Length > 0)
        End Get
    End Property

    ''' <summary>
    ''' Built on the first read from the cached FAR CHECK_TYPE codes whose Option1 equals the
    ''' literal. If the cache returns Nothing, an empty list is kept and returned from then on.
    ''' </summary>
    Public Overrides ReadOnly Property VantivCheckTypeList() As ICodeList
        Get
            If _VantivCheckTypeList Is Nothing Then
                _VantivCheckTypeList = New CodeList
                Dim AppCodeCollection As API.ApplicationInfo.IApplicationCodes
                AppCodeCollection = CachedApplicationData.ApplicationDataCache.ApplicationCodes("FAR", "CHECK_TYPE")

                If AppCodeCollection IsNot Nothing Then
                    For Each appCode As API.ApplicationInfo.IApplicationCode In AppCodeCollection
                        If appCode.Option1 = "VANTIV" Then
                            _VantivCheckTypeList.Add(appCode.Code, appCode.Description)
                        End If
                    Next
                End If
            End If

            Return _VantivCheckTypeList
        End Get
    End Property

    ''' <summary>
    ''' Looks for a FAR_BATCH row that matches the receipt's batch organization, unit and batch with
    ''' status POSTED. If the query fails, batchExists stays False, and that result is passed to
    ''' BatchStatusUpdatedIssue.Assert.
    ''' </summary>
    Private Sub ValidateBatch()
        Dim selectRequest As ExistsRequest = New ExistsRequest("FAR_BATCH")
        Dim qResult As IQueryResult = Nothing
        Dim batchExists As Boolean
        selectRequest.Tables.Add("FAR_BATCH")
        selectRequest.QueryParameters.Add("FAR_BATCH", "ORG_ID", "ORG_ID", Me.BatchInfo.OrganizationId)
        selectRequest.QueryParameters.Add("FAR_BATCH", "ORG_UNIT_ID", "ORG_UNIT_ID", Me.BatchInfo.OrganizationUnitId)
        selectRequest.QueryParameters.Add("FAR_BATCH", "BATCH", "BATCH", Me.BatchInfo.Batch)
        selectRequest.QueryParameters.Add("FAR_BATCH", "BATCH_STATUS_CODE", "BATCH_STATUS_CODE", "POSTED")
        qResult = App.Execute(selectRequest)
        If qResult.Success Then
            batchExists = CBool(qResult.DataSet.Tables(0).Rows.Count > 0)
        End If

        BatchStatusUpdatedIssue.Assert(batchExists, Me)

    End Sub


#Region " Write off Receipt "

    ''' <summary>
    ''' Runs usp_GetXferReceiptOrderInfo for this receipt, the given order and the CalledFor value.
    ''' It returns Nothing both on no data and on an empty first table, so callers test for Nothing
    ''' only.
    ''' </summary>
    Private Function GetXferFromToOrderLineNumbers(ByVal CalledFor As String, ByVal OrderNumber As String) As DataSet

        Dim sprequest As IStoredProcedureRequest
        Dim qresult As IQueryResult

        sprequest = New StoredProcedureRequest("usp_GetXferReceiptOrderInfo")
        sprequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_receipt_no", Me.ReceiptNumber, ParameterDirection.Input))
        sprequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_OrderNumber", OrderNumber, ParameterDirection.Input))
        sprequest.InvocationParameters.Add(New StoredProcedureParameterItem("@ip_CalledFor", CalledFor, ParameterDirection.Input))
        qresult = App.Execute(New QueryRequest(sprequest, Nothing))
        If Not qresult.DataSet Is Nothing AndAlso qresult.DataSet.Tables.Count > 0 _
            AndAlso qresult.DataSet.Tables(0).Rows.Count > 0 Then
            Return qresult.DataSet
        End If
        Return Nothing

    End Function
    ' This method will allow you decide the action to be taken in line2line transfer from the write off line
    Private Sub GetWriteOffAmountsForOrder(ByVal OrderNumber As String)

        ' Runs at most once per instance: _WriteOffAmountFetched is set even when no rows come
        ' back, so later calls, even with another OrderNumber, return without querying again.
        Dim dataset As DataSet
        Dim simpleReq As SimpleRequest
        Dim selectText As StringBuilder
        If _WriteOffForOrderList Is Nothing _
            AndAlso _WriteOffAmountFetched = False Then
            selectText = New StringBuilder
            dataset = Nothing
            _WriteOffExists = False

            With selectText
                ' Sums write-off base and actual amounts per order line for rows with type code 5,
                ' excluding the two listed application values.
                .Append("select order_line_no,sum(base_amount) BaseWriteOffAmount ,sum(actual_amount) ActualWriteOffAmount  ")
                .Append("from far_txn")
                .Append(" where ")
                .Append("order_no = ")
                .Append(Functions.QuoteString(OrderNumber))
                .Append(" and ")
                .Append(" org_id =")
                .Append(Functions.QuoteString(Me.OrganizationId))
                .Append(" and org_unit_id =")
                .Append(Functions.QuoteString(Me.OrganizationUnitId))
                .Append(" and txn_type_code  = '5'")

                .Append(" and application <> 'CURRWO' and application <> 'FAR003J' ")
                .Append(" group by order_line_no")
            End With

            simpleReq = New SimpleRequest("WRITE_OFF_AMOUNTS", selectText.ToString, Nothing)
            dataset = ReturnDataTableQuery(simpleReq)

            If Not dataset Is Nothing AndAlso dataset.Tables.Count = 1 AndAlso _
            dataset.Tables(0).Rows.Count > 0 Then
                ' Keyed by order line number and holding the grouped DataRow. GROUP BY makes each
                ' line number appear once, so Add meets no duplicate key. _WriteOffExists turns
                ' True only when at least one row exists.
                _WriteOffForOrderList = New SortedList
                For Each datarow As DataRow In dataset.Tables(0).Rows
                    _WriteOffForOrderList.Add(CInt(datarow("order_line_no")), datarow)
                Next
                _WriteOffExists = True
            End If
            _WriteOffAmountFetched = True
        End If
    End Sub

    ' This method will aallow you to derive the appropriate amount 
    Private Function AmountChecks() As Boolean
        ' Sums the absolute PaymentAmount of every transaction and compares the total with
        ' ActualAmount. The last transaction whose OrderNumber starts with 0 is treated as the
        ' unapplied row. Example: a receipt of 500, an applied row of 370 and an unapplied row of
        ' -30 give a total of 400, so the unapplied row becomes -130. With a receipt of 370, the
        ' check 370 >= 400 - 30 holds, the row moves by +30 to 0, and it is removed. It returns
        ' False while a new unapplied row still awaits confirmation or was declined.
        Dim unapplied As Boolean
        Dim recordExists As Boolean
        Dim totalAmount As Decimal
        Dim unappliedTransaction As CALNENIX.API.AccountingInfo.IARTransaction = Nothing
        Dim EnteredCreditExists As Boolean = False
        recordExists = True
        For Each tran As IARTransaction In Me.Transactions
            If tran.OrderNumber IsNot Nothing AndAlso _
            tran.OrderNumber.StartsWith("0") Then
                unappliedTransaction = tran
            Else
                ' The unapplied flag is set by any transaction whose order number is Nothing or
                ' does not start with 0. It is then passed to the unapplied issue.
                unapplied = True
            End If
            totalAmount += System.Math.Abs(tran.PaymentAmount)
        Next

        ' ModifyUnappliedAmount
        Dim validationKey As String = CreateUnappliedReceiptTransactionIssue.GetKey(Me)
        ' This issue is asserted with False on every call, before the amounts are compared.
        CannotCreateReceiptForTheOrderIssue.Assert(False, Me)

        If Me.ActualAmount > totalAmount AndAlso Not _IsOverPaymentProcessing Then
            If unappliedTransaction Is Nothing Then
                ' The confirmation issue is raised only when it is not already present. The same
                ' pass then returns False.
                If Me.ValidationIssues(validationKey) Is Nothing Then

                    CreateUnappliedReceiptTransactionIssue.Assert(True, Me, unapplied)
                    recordExists = False
                    EnteredCreditExists = True
                End If
                If Me.ValidationIssues(validationKey) IsNot Nothing AndAlso _
                    Me.ValidationIssues(validationKey).Responded Then
                    If Me.ValidationIssues(validationKey).Responses.SelectedResponse.StandardResponseValue = StandardResponseEnum.Yes Then

                        ' Only a Yes response creates the row. It is given the negated shortfall,
                        ' and its base amount is derived through its own Xrate.
                        unappliedTransaction = CreateUnappliedReceiptTransaction()
                        unappliedTransaction.ActualAmount = Currency.Round((Me.ActualAmount - totalAmount) * -1, unappliedTransaction.PaymentCurrencyCode)
                        unappliedTransaction.PaymentAmount = Currency.Round((Me.ActualAmount - totalAmount) * -1, unappliedTransaction.PaymentCurrencyCode)
                        unappliedTransaction.BaseAmount = Currency.Round(unappliedTransaction.ActualAmount / unappliedTransaction.Xrate, Me.BaseCurrency)
                        CreateUnappliedReceiptTransactionIssue.Assert(False, Me, unapplied)
                        recordExists = True
                    Else
                        recordExists = False
                        ' After a non-Yes response the issue is asserted again, unless this same
                        ' pass has just raised it.
                        If Not EnteredCreditExists Then
                            CreateUnappliedReceiptTransactionIssue.Assert(True, Me, unapplied)
                        End If

                    End If
                End If
            Else
                ' An existing unapplied row takes the whole excess, and any pending confirmation
                ' issue is dropped.
                unappliedTransaction.ActualAmount -= Currency.Round(Me.ActualAmount - totalAmount, unappliedTransaction.PaymentCurrencyCode)
                unappliedTransaction.PaymentAmount -= Currency.Round(Me.ActualAmount - totalAmount, unappliedTransaction.PaymentCurrencyCode)
                unappliedTransaction.BaseAmount = Currency.Round(unappliedTransaction.ActualAmount / unappliedTransaction.Xrate, Me.BaseCurrency)
                Me.ValidationIssues.Remove(validationKey)
            End If
        ElseIf Me.ActualAmount < totalAmount Then
            Me.ValidationIssues.Remove(validationKey)
            If Not unappliedTransaction Is Nothing Then
                If Me.ActualAmount >= totalAmount + unappliedTransaction.ActualAmount Then
                    unappliedTransaction.ActualAmount += Currency.Round(totalAmount - Me.ActualAmount, unappliedTransaction.PaymentCurrencyCode)
                    unappliedTransaction.PaymentAmount += Currency.Round(totalAmount - Me.ActualAmount, unappliedTransaction.PaymentCurrencyCode)
                    unappliedTransaction.BaseAmount = Currency.Round(unappliedTransaction.ActualAmount / unappliedTransaction.Xrate, Me.BaseCurrency)
                    If unappliedTransaction.ActualAmount = 0 Then
                        Me.Transactions.Remove(unappliedTransaction)
                    End If
                End If
            End If
        Else
            Me.ValidationIssues.Remove(validationKey)
        End If

        Return recordExists
    End Function
    ''' <summary>
    ''' Builds the unapplied row that AmountChecks adds. NextNumber "123456" loses its first
    ''' character and is left-padded to "023456", which gives the leading zero that AmountChecks
    ''' looks for.
    ''' </summary>
    Private Function CreateUnappliedReceiptTransaction() As IARTransaction
        Dim maxLength As Integer = 0

        Dim receiptTransaction As IARTransaction = Me.Transactions.CreateNew
        With receiptTransaction
            .BillMasterCustomerId = Me.BillMasterCustomerId
            .BillSubCustomerId = Me.BillSubCustomerId
            .ShipMasterCustomerId = Me.MasterCustomerId
            .ShipSubCustomerId = Me.SubCustomerId
            .OrderNumber = App.NextNumber("far_txn", "order_no").ToString
            maxLength = .OrderNumber.Length
            .OrderNumber = .OrderNumber.Remove(0, 1).PadLeft(maxLength, "0"c)
            .OrderLineNumber = 0
            .TransactionTypeCode = .TransactionTypeCode.List.Item("1").ToCodeObject

            'pdb 15625
            .Application = [Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper

            ' The global financial batch date for the current organization and unit wins.
            ' Otherwise the receipt's batch date is used when a batch is set; with neither,
            ' TransactionDate keeps its default.
            If [Global].FinancialBatches.Exists(MyBase.BusinessContext.OrgId, MyBase.BusinessContext.OrgUnitId) Then
                .TransactionDate = [Global].FinancialBatches(MyBase.BusinessContext.OrgId, MyBase.BusinessContext.OrgUnitId).BatchDate
            ElseIf Me.Batch.Length > 0 Then
                .TransactionDate = Me.BatchInfo.BatchDate
            End If
            .Subsystem = "UAR"
            .ProductId = 0
            .Batch = Me.Batch
            .Xrate = Me.Xrate
            .XrateDate = Me.XrateDate
            .ActualCurrencyCode = Me.CurrencyCode
            .PaymentXrate = Me.Xrate
            .PaymentCurrencyCode = Me.CurrencyCode
            .Comments = "Unapplied " & GetReceiptComments() & " - " & Me.ReceiptTypeCodeString
        End With
        Transactions.Add(receiptTransaction)
        Return receiptTransaction
    End Function

    ''' <summary>
    ''' Uses the cached FAR TXN_TYPE description for code 1 and falls back to the literal Receipt
    ''' when the code is not cached.
    ''' </summary>
    Private Function GetReceiptComments() As String
        Dim appCodeTransacrionType As API.ApplicationInfo.IApplicationCode
        appCodeTransacrionType = CachedApplicationData.ApplicationDataCache.ApplicationCode("FAR", "TXN_TYPE", "1")
        If Not appCodeTransacrionType Is Nothing Then
            Return appCodeTransacrionType.Description
        End If
        Return "Receipt"
    End Function
    ''' <summary>
    ''' Collects the missing payment handler and merchant id into one message. Both missing gives 16
    ''' + 2 + 12 = 30 characters, which reaches the threshold and chooses "are"; the merchant id
    ''' alone gives 12 and chooses "is". With no ReceiptTypeInfo it returns False without asserting
    ''' anything.
    ''' </summary>
    Private Function IsValidMerchant() As Boolean

        Dim ErrorMessage As String = String.Empty
        If Not Me.ReceiptTypeInfo Is Nothing Then
            If Me.BatchDetailInfo.PaymentHandlerString.Length = 0 Then
                ErrorMessage = "Payment Handler "
            End If

            If Me.BatchDetailInfo.MerchantId.Length = 0 Then
                If ErrorMessage.Length > 0 Then
                    ErrorMessage += ", "
                End If
                ErrorMessage += "Merchant Id "
            End If

            If ErrorMessage.Length = 0 Then
                InvalidOptionsInCreditCardReceipt.Assert(False, Me, "")
                Return True
            Else
                If ErrorMessage.Length >= 30 Then
                    ErrorMessage += "are "
                Else
                    ErrorMessage += "is "
                End If
                ErrorMessage += " not specified for this Receipt Type. Please contact system Administrator."
                InvalidOptionsInCreditCardReceipt.Assert(True, Me, ErrorMessage)
                Return False


            End If
        End If

        Return False
    End Function

#End Region

End Class

End Namespace
