' Handles changes to an order's bill customer, bill address and status, and answers related
' questions about the order from its lines, its AR transactions and direct database queries.
' OnBillCustomerChange is the main path. It refuses the change while a recent EFT receipt exists
' or the customer's credit is stopped, restoring the bill ids kept in _PreservedOrderMaster.
' Otherwise it applies the new customer and moves the order's transactions to it. It then asks the
' user through a MasterBillCustomerChangeIssue (HandleBillMasterChangeIssue), picks a rate
' structure by sort order (SortPriority), and either recomputes the lines or preserves the data.
' ValidationIssues carries that issue between calls, so the user's answer is read on a later call,
' and the issue is removed once it has been answered.
Imports System.ComponentModel
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated.OrderInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Enumerations.Validation
Imports CALNENIX.Interfaces
Imports CALNENIX.Resources

Namespace OrderInfo
    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region "Class Variables"
#End Region

#Region "Functions"

#Region "Shared"
        ''' <summary>
        ''' Builds one FAR_TXN update per transaction whose exchange rate no longer matches its
        ''' order line. A transaction qualifies only if a line with the same number exists, that
        ''' line is Modified or Unchanged, the type code is "4", "5" or "6", and the transaction has
        ''' details. Example: BaseAmount 100 with a line Xrate of 1.25 writes ACTUAL_AMOUNT 125,
        ''' rounded for the line's currency, together with the line's XRATE and XRATE_DATE.
        ''' </summary>
        Private Function UpdateSalesTransactionActualAmount() As IRequestSet
            ' Set the actual amount when currency change
            Dim lRequestSet As IRequestSet = Nothing
            Dim lUpdateRequest As UpdateRequest = Nothing
            For Each lTxn As IARTransaction In Transactions
                ' FindObject can return Nothing, so the result is null-checked and its line number
                ' compared again before it is used.
                Dim lOrderDetail = CType(Details.FindObject("OrderLineNumber", lTxn.OrderLineNumber), IOrderDetail)
                If lOrderDetail IsNot Nothing AndAlso lOrderDetail.OrderLineNumber = lTxn.OrderLineNumber Then
                    If lOrderDetail.ObjectState = BusinessObjectState.Modified OrElse lOrderDetail.ObjectState = BusinessObjectState.Unchanged Then
                        ' Transactions of any other type code are left untouched.
                        If Not (lTxn.TransactionTypeCodeString = "4" OrElse lTxn.TransactionTypeCodeString = "6" OrElse lTxn.TransactionTypeCodeString = "5") Then
                            Continue For
                        End If
                        If lTxn.Xrate <> lOrderDetail.Xrate AndAlso lTxn.Details.Count > 0 Then
                            ' The request set is created only when the first update is needed, so
                            ' the caller gets Nothing when no rate differs.
                            If lRequestSet Is Nothing Then
                                lRequestSet = New RequestSet
                            End If
                            lUpdateRequest = New UpdateRequest
                            With lUpdateRequest
                                .TableName = "FAR_TXN"
                                .AddColumn("ACTUAL_AMOUNT", Currency.Round(lTxn.BaseAmount * lOrderDetail.Xrate, lOrderDetail.CurrencyCode))
                                .AddColumn("XRATE", lOrderDetail.Xrate)
                                .AddColumn("XRATE_DATE", Functions.QuoteString(Functions.InvariantDateFormat(lOrderDetail.XrateDate.Date)))
                                ' Single quotes in the transaction number are doubled so it stays
                                ' inside the SQL string literal of the condition.
                                .AddCondition(String.Format("FAR_TXN_NO='{0}'", Replace(lTxn.ARTransactionNumber, "'", "''")))
                            End With
                            lRequestSet.Add(lUpdateRequest)
                        End If

                    End If
                End If
            Next
            Return lRequestSet
        End Function  ' UpdateSalesTransactionActualAmount()

        ''' <summary>
        ''' True as soon as any order line has an InvoicePrintDate other than the default Date
        ''' value; False when there are no lines or none has been printed.
        ''' </summary>
        Private Function IsInvoicePrinted() As Boolean
            Dim lIsInvoicePrinted As Boolean = False
            For lLoop As Integer = 0 To Details.Count - 1
                If Details.Item(lLoop).InvoicePrintDate <> New Date Then
                    lIsInvoicePrinted = True
                    Exit For
                End If
            Next

            Return lIsInvoicePrinted
        End Function  ' IsInvoicePrinted()
#End Region

#End Region
#Region "Properties"

#Region "Shared"
        ''' <summary>
        ''' Only reports the _CurrencyChanged field; nothing here computes it.
        ''' </summary>
        Public Overrides ReadOnly Property IsCurrencyCodeChanged() As Boolean
            Get
                Return _CurrencyChanged
            End Get
        End Property  ' IsCurrencyCodeChanged()

        ''' <summary>
        ''' Stops at the first line with a positive PaidAmount; zero or negative amounts do not
        ''' count, and an order without lines reports False.
        ''' </summary>
        Public Overrides ReadOnly Property IsPaymentReceived() As Boolean
            Get
                For Each lOrderDetail As IOrderDetail In Details
                    If lOrderDetail.PaidAmount > 0 Then
                        Return True
                    End If
                Next
                Return False
            End Get
        End Property  ' IsPaymentReceived()
#End Region

#End Region
#Region "Methods"


        ''' <summary>
        ''' If the bill-to address cannot be applied, returns False without touching the lines.
        ''' Lines are recomputed against BillAddressId only when the organization unit's tax level
        ''' is "BILL" and the order has lines; a failed recompute makes the change fail, and
        ''' otherwise the change succeeds.
        ''' </summary>
        Public Overrides Function OnBillAddressChange() As Boolean
            If SetAddressInfo(OrderCustomer.BillTo) Then
                'change the order lines so that they match the Bill address tax level.
                If Utilities.StringsEqual(OrganizationUnitInfo.TaxLevelCodeString, "BILL") AndAlso Details.Count > 0 AndAlso Not RecomputeOrderLines("BillAddressId", BillAddressId, 0) Then
                    Return False
                End If
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Finds the newest receipt (latest ADDDATE, then highest RECEIPT_NO) for this order with
        ''' transaction type '1' and application 'EFT680'. That receipt is kept only while today is
        ''' still before ADDDATE plus the unit's EFT681ResultWaitDays. Example: with a receipt added
        ''' on the 10th and 3 wait days, it counts on the 10th, 11th and 12th, and no longer on the
        ''' 13th.
        ''' </summary>
        Private Function IsReceiptExist() As Boolean
            Dim tempadddate = Date.MinValue
            Dim resultwaitingdate = Date.MinValue
            Dim lStringBuilder As New System.Text.StringBuilder
            Dim lResultData As DataSet
            lStringBuilder = New System.Text.StringBuilder
            With lStringBuilder
                .Append("SELECT * FROM ( ")
                .Append("SELECT TOP 1 CAST(FR.ADDDATE AS DATE) ADDDATE FROM FAR_TXN FT WITH(NOLOCK)")
                .Append(" INNER JOIN FAR_RECEIPT FR WITH (NOLOCK) ON FT.RECEIPT_NO = FR.RECEIPT_NO ")
                ' Quotes in the order number are doubled before it is placed in the literal.
                .AppendFormat("WHERE ORDER_NO='{0}' AND FT.TXN_TYPE_CODE = '1' AND FR.APPLICATION = 'EFT680' ORDER BY FR.ADDDATE DESC, FR.RECEIPT_NO DESC) T ", Replace(OrderNumber, "'", "''"))
                .Append("WHERE ")
                .Append(" CAST(GETDATE() AS DATE) < DATEADD(D,")
                ' The wait-day count is written into DATEADD as a plain number, so the same value
                ' drives both the SQL filter and the wait-end date below.
                .Append(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).EFT681ResultWaitDays)
                .Append(",T.ADDDATE) ")
            End With
            Dim lSimpleRequest As SimpleRequest = New SimpleRequest("RECEIPTS", lStringBuilder.ToString, Nothing)
            lResultData = ReturnDataTableQuery(lSimpleRequest)
            ' With no result set, no table or no row, tempadddate stays Date.MinValue, which means
            ' no receipt.
            If lResultData IsNot Nothing AndAlso lResultData.Tables.Count > 0 AndAlso lResultData.Tables(0).Rows.Count > 0 Then
                ' resultwaitingdate is the day the wait window ends, computed the same way as the
                ' SQL filter.
                resultwaitingdate = lResultData.Tables(0).Rows(0)(0).Date.AddDays(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).EFT681ResultWaitDays)
                tempadddate = CDate(lResultData.Tables(0).Rows(0)(0))
            End If
            ' The issue receives whether a receipt was found, the receipt date and the end of the
            ' wait window; the method's own result uses the same test.
            EFTReceiptExistsIssue.Assert(tempadddate <> Date.MinValue, Me, tempadddate, resultwaitingdate, True)
            Return tempadddate <> Date.MinValue
        End Function

        'DE10105
        Private Shared Function ReturnDataTableQuery(pSelectRequest As SimpleRequest) As DataSet
            ' Runs the request through [Global].App.GetData and unpacks the result into a DataSet.
            ' An exception from either call reaches the caller after the Finally block clears the
            ' local request set.
            Dim lDataSet As DataSet
            Dim lRequestSet As RequestSet = Nothing
            Dim lResultSet As IResultSet = Nothing

            Try
                lRequestSet = New RequestSet
                lResultSet = [Global].App.GetData(pSelectRequest)
                lDataSet = lResultSet.Unpack()
            Finally
                If lRequestSet IsNot Nothing Then
                    lRequestSet.Clear()
                    lRequestSet = Nothing
                End If
            End Try
            Return lDataSet
        End Function ' ReturnDataTableQuery()


        ''' <summary>
        ''' Re-compute the order lines as if they are new.
        ''' </summary>
        Public Overrides Function OnBillCustomerChange() As Boolean
            ' The current rate structure is kept as a fallback; it is replaced by
            ' GetQualifiedStructure only when the rate-structure branch below runs.
            Dim lRateStructureString As String = RateStructureString
            ' lIsBillCustomerChanged is cleared when the ids match the originals or when a newly
            ' added line came from a transfer. lIsSameCustomer turns False only when a confirmed
            ' change has to reset the rate structure.
            Dim lIsBillCustomerChanged As Boolean = True
            Dim lIsSameCustomer As Boolean = True
            Dim lCustomerMasterIssueKey As String = String.Empty

            'DE10138
            If IsNewObjectFlag = False Then
                ' Only existing orders with lines are checked for a recent receipt; while one
                ' exists, the old bill ids are restored from the preserved master and the change
                ' is refused.
                If Details.Count > 0 AndAlso IsReceiptExist() Then
                    If _PreservedOrderMaster IsNot Nothing Then
                        BillMasterCustomerId = _PreservedOrderMaster.GetValue("BillMasterCustomerId", 0)
                        BillSubCustomerId = _PreservedOrderMaster.GetValue("BillSubCustomerId", 0)
                    End If
                    Return False
                End If
            End If

            ' A credit stop on the new bill customer records a "STOP" credit issue and rolls the
            ' ids back in the same way.
            If IsBillCreditStatusStop Then
                AddCreditIssue("STOP")
                If _PreservedOrderMaster IsNot Nothing Then
                    BillMasterCustomerId = _PreservedOrderMaster.GetValue("BillMasterCustomerId", 0)
                    BillSubCustomerId = _PreservedOrderMaster.GetValue("BillSubCustomerId", 0)
                End If
                Return False
            End If

            If SetCustomerInfo(True) Then
                'TFS #4245 Reload transactions for scenario where invoice is voided but order is not saved. 
                'In this case, transactions from the old customer number need to be dropped.
                If ObjectState = BusinessObjectState.Modified AndAlso Transactions.Count <> GetNumberOfTransactionsForOrder() Then
                    'TFS #4245 Reload transactions for scenario where invoice is voided but order is not saved. 
                    'In this case, transactions from the old customer number need to be dropped.
                    Transactions.Fill(True, True, False)
                End If

                ' Runs after the optional reload, so every transaction, including reloaded ones,
                ' carries the new bill master and sub customer ids.
                For Each lTransaction As IARTransaction In Transactions
                    lTransaction.BillMasterCustomerId = BillMasterCustomerId
                    lTransaction.BillSubCustomerId = BillSubCustomerId
                Next

                ' The key is fetched here so that a responded issue can be removed at the end of
                ' this method.
                lCustomerMasterIssueKey = MasterBillCustomerChangeIssue.GetKey(Me)
                'request to set undefined for business validation.
                If (Utilities.StringsEqual(BillMasterCustomerId, GetOriginalPropertyValue("BillMasterCustomerId")) AndAlso BillSubCustomerId = CInt(GetOriginalPropertyValue("BillSubCustomerId"))) Then
                    ' The ids are back to their originally loaded values, so the change is treated
                    ' as no change and no prompt is raised.
                    lIsBillCustomerChanged = False
                End If
                If Details.Count > 0 Then
                    'everything detail line is new
                    For Each lDetail As IOrderDetail In Details
                        ' One newly added line that was transferred from another order suppresses
                        ' change handling for the whole order.
                        If (lDetail.ObjectState = BusinessObjectState.Added And lDetail.TransferFromOrder.Length > 0) Then
                            lIsBillCustomerChanged = False
                            Exit For
                        End If
                    Next

                    If lIsBillCustomerChanged Then
                        ' A False result means the user answered No and
                        ' HandleBillMasterChangeIssue has already restored the previous customer,
                        ' sub customer and address.
                        If Not (HandleBillMasterChangeIssue()) Then
                            Return False
                        End If

                        'user choose yes and will reset the ratestructure
                        If Not (IsRateStructureChangedManually) Then
                            ' Reached after a Yes answer, because HandleBillMasterChangeIssue
                            ' clears IsRateStructureChangedManually. The flag is set again here
                            ' and lIsSameCustomer becomes False, so the rate-structure
                            ' re-qualification below is skipped and the data is preserved instead
                            ' of recomputed.
                            lIsSameCustomer = False
                            IsRateStructureChangedManually = True
                        End If

                    End If

                    If Not lIsBillCustomerChanged OrElse lIsSameCustomer Then  'blocks for tfs #4522
                        ' Runs when the customer did not really change, or when a changed customer
                        ' needs no rate-structure reset.
                        lRateStructureString = GetQualifiedStructure()
                        ' In Europe, a change of bill customer within product category results in the bill ratestructure used in pricing to reflect the rate structure of the old bill customer, not the new bill customer. (to charge the order lines with the right rate structure)
                        ' A change of bill customer is handled as if the bill customer is entered for the first time on the order. However, if the current rate structure is not valid on the rate structure table for that customer, then the valid rate structure with the lowest sort order maintained for the customer is used instead.
                        ' Example, when the bill customer changes and the bill customer/rate structure is blank (null), the current rate structure is EXPRESSO EURO, and one of the qualified rate structures is EXPRESSO DEM, then EXPRESSO DEM is also included in the list of qualified rate structures even though the rate structure names are the same and the sort order for EXPRESSO DEM is lower than the sort order for EXPRESSO EURO. In this case, EXPRESSO DEM is used as the rate structure when the bill customer/rate structure is blank (null) as its sort order is lower than the sort order for EXPRESSO EURO.
                        'the qualified rate structure will consider the rate structure sort order.
                        If RateStructureString.Length = 0 Then
                            ' No current rate structure, so the qualified one is taken as it is.
                            RateStructure.Code = lRateStructureString
                        ElseIf QualifiedRateStructures.Contains(RateStructureString) Then
                            ' Both structures qualify; the one with the lower SortOrder wins.
                            ' Example: qualified 10 against current 20 switches to the qualified
                            ' one, while 30 against 20 keeps the current one.
                            If SortPriority(lRateStructureString) < SortPriority(RateStructureString) Then
                                RateStructure.Code = lRateStructureString
                            End If
                        Else
                            ' The current structure is not among the new customer's qualified
                            ' structures, so it is replaced.
                            RateStructure.Code = lRateStructureString
                        End If
                    End If

                    If lIsSameCustomer Then
                        ' Lines are recomputed against the new bill master customer; the success
                        ' flag returned here is not checked.
                        RecomputeOrderLines("BillMasterCustomerId", BillMasterCustomerId, 0)  'ORD633
                    Else
                        ' IsDataPreserved is cleared right before PreserveData is called, on the
                        ' branch where lines are not recomputed.
                        IsDataPreserved = False
                        PreserveData()
                    End If
                    If ValidationIssues.Contains(lCustomerMasterIssueKey) Then
                        ' Removing an answered issue lets HandleBillMasterChangeIssue create a new
                        ' prompt on the next change, because it adds an issue only when the key is
                        ' absent.
                        If ValidationIssues.Item(lCustomerMasterIssueKey).Responded Then
                            ValidationIssues.Remove(lCustomerMasterIssueKey)
                        End If
                    End If
                End If
                Return True
            Else
                ' The previous ids are restored only when the bill address was not flagged as bad
                ' and a preserved master exists; otherwise the entered values stay.
                If _IsBillAddressBad = False AndAlso _PreservedOrderMaster IsNot Nothing Then
                    BillMasterCustomerId = _PreservedOrderMaster.GetValue("BillMasterCustomerId", 0)
                    BillSubCustomerId = _PreservedOrderMaster.GetValue("BillSubCustomerId", 0)
                End If
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns True immediately when IsDetailCustomerAvailable is False. Otherwise it adds the
        ''' change issue once per key, and a Yes answer or a missing answer also returns True. Only
        ''' a No answer returns False, after rolling the bill ids and address back to the values
        ''' stored on the issue.
        ''' </summary>
        Private Function HandleBillMasterChangeIssue() As Boolean
            Dim lCustomerMasterIssue As MasterBillCustomerChangeIssue = Nothing
            Dim lCustomerMasterIssueKey As String = String.Empty
            Dim lResponse As IssueResponse
            If Not IsDetailCustomerAvailable() Then
                Return True
            End If
            lCustomerMasterIssueKey = MasterBillCustomerChangeIssue.GetKey(Me)
            If Not ValidationIssues.Contains(lCustomerMasterIssueKey) Then
                lCustomerMasterIssue = New MasterBillCustomerChangeIssue(Me)
                ' Check the order state
                ' In newloading the issue collection, this code was added since in newload _PreservedOrdermaster is not getting set.
                ' So the business validation gets fired while saving also, which is previously argued.
                If ObjectState = BusinessObjectState.Modified AndAlso _PreservedOrderMaster Is Nothing Then
                    ' With no preserved master, the previous values come from the Original version
                    ' of the source row, which holds the values as loaded; a new order without a
                    ' preserved master gets no issue.
                    lCustomerMasterIssue.PreviousCustomer = CStr(SourceRow("bill_master_customer_id", System.Data.DataRowVersion.Original))
                    lCustomerMasterIssue.PreviousSubCustomer = CInt(SourceRow("bill_sub_customer_id", System.Data.DataRowVersion.Original))
                    lCustomerMasterIssue.PreviousAddressId = CInt(SourceRow("bill_address_id", System.Data.DataRowVersion.Original))
                    ValidationIssues.Add(lCustomerMasterIssue)
                ElseIf _PreservedOrderMaster IsNot Nothing Then
                    lCustomerMasterIssue.PreviousCustomer = CStr(_PreservedOrderMaster.GetValue("BillMasterCustomerId", 0))
                    lCustomerMasterIssue.PreviousSubCustomer = CInt(_PreservedOrderMaster.GetValue("BillSubCustomerId", 0))
                    lCustomerMasterIssue.PreviousAddressId = CInt(_PreservedOrderMaster.GetValue("BillAddressId", 0))
                    ValidationIssues.Add(lCustomerMasterIssue)
                End If
            End If

            If ValidationIssues.Contains(lCustomerMasterIssueKey) Then
                ' _BillCustomerChagneResponse is True whenever the issue is in the collection,
                ' whether it has been answered or not.
                _BillCustomerChagneResponse = True
            End If

            If ValidationIssues.Contains(lCustomerMasterIssueKey) Then
                If ValidationIssues.Item(lCustomerMasterIssueKey).Responded Then
                    lCustomerMasterIssue = CType(ValidationIssues.Item(lCustomerMasterIssueKey), MasterBillCustomerChangeIssue)
                    lResponse = lCustomerMasterIssue.Response
                    ' Add the Code to Check the Reponse and Reset the Value to the prev Customer
                    Select Case lResponse.StandardResponseValue
                        Case StandardResponseEnum.No
                            ' _PreventRecursion is True only while the three previous values are
                            ' written back.
                            _PreventRecursion = True
                            BillMasterCustomerId = lCustomerMasterIssue.PreviousCustomer
                            BillSubCustomerId = lCustomerMasterIssue.PreviousSubCustomer
                            BillAddressId = lCustomerMasterIssue.PreviousAddressId
                            _PreventRecursion = False
                            ' The issue is removed so that a later change raises a new prompt.
                            ValidationIssues.Remove(lCustomerMasterIssueKey)
                            _BillCustomerChagneResponse = False
                            Return False
                        Case StandardResponseEnum.Yes
                            ' This makes the caller's rate-structure check treat the change as
                            ' confirmed.
                            IsRateStructureChangedManually = False

                    End Select
                End If
            End If
            Return True
        End Function

        ''' <summary>
        ''' Counts the FAR_TXN rows stored for this order number; gives 0 when the query fails or
        ''' returns no row. OnBillCustomerChange compares this count with the in-memory collection
        ''' to decide whether to reload the transactions.
        ''' </summary>
        Private Function GetNumberOfTransactionsForOrder() As Long
            Dim lNumberOfTransactions As Long
            Dim lRowCountRequest As CALNENIX.SqlObjects.RowCountRequest = New CALNENIX.SqlObjects.RowCountRequest("FAR_TXN")
            lRowCountRequest.Tables.Add("FAR_TXN", "FAR_TXN")
            lRowCountRequest.QueryParameters.Add("FAR_TXN", "ORDER_NO", "ORDER_NO", OrderNumber)
            Dim lQueryResult As CALNENIX.SqlObjects.IQueryResult = [Global].App.Execute(lRowCountRequest)
            If lQueryResult.Success AndAlso lQueryResult.DataSet.Tables(0).Rows.Count > 0 Then
                lNumberOfTransactions = CLng(lQueryResult.DataSet.Tables(0).Rows(0)(0))
            End If
            Return lNumberOfTransactions
        End Function

        ''' <summary>
        ''' Loads the purchasing group details of the old bill customer and compares their count
        ''' with the new customer's. Because counts cannot be negative, the three tested cases
        ''' reduce to "either count is above zero". Example: old 2 and new 0 gives True, while 0 and
        ''' 0 gives False. An empty old customer id, or a new customer whose collection is Nothing,
        ''' also gives False.
        ''' </summary>
        Private Function IsExistsBillCustomerOrderPurchasingGroupDetails() As Boolean
            If Not String.IsNullOrEmpty(OldBillMasterCustomerId) Then
                Dim lBillCustomerOrderPurchasingGroupDetail As IOrderPurchasingGroupDetails = Nothing
                lBillCustomerOrderPurchasingGroupDetail = CType(GetCollection(NamespaceEnum.OrderInfo, "OrderPurchasingGroupDetails"), IOrderPurchasingGroupDetails)
                lBillCustomerOrderPurchasingGroupDetail.Filter.Add("MasterCustomerId", OldBillMasterCustomerId)
                lBillCustomerOrderPurchasingGroupDetail.Filter.Add("SubCustomerId", OldBillSubCustomerId)
                lBillCustomerOrderPurchasingGroupDetail.Fill()
                If lBillCustomerOrderPurchasingGroupDetail IsNot Nothing AndAlso BillToCustomer.OrderPurchasingGroupDetails IsNot Nothing Then
                    Dim lOldBillCustomerOrderPurchasingGroupCount As Integer = lBillCustomerOrderPurchasingGroupDetail.Count
                    Dim lNewBillCustomerOrderPurchasingGroupCount As Integer = BillToCustomer.OrderPurchasingGroupDetails.Count
                    'TFS4245:Get rid of PG flag if bill cust is changed from one with to one without.
                    If (lOldBillCustomerOrderPurchasingGroupCount > 0 AndAlso lNewBillCustomerOrderPurchasingGroupCount > 0) OrElse ((lOldBillCustomerOrderPurchasingGroupCount > 0 AndAlso lNewBillCustomerOrderPurchasingGroupCount = 0) OrElse (lOldBillCustomerOrderPurchasingGroupCount = 0 AndAlso lNewBillCustomerOrderPurchasingGroupCount > 0)) Then
                        Return True
                    End If
                End If
            End If
            Return False
        End Function ' IsExistsBillCustomerOrderPurchasingGroupDetails

        ''' <summary>
        ''' Reads the rate structure from the application cache for the current org and org unit.
        ''' The caller treats a lower SortOrder as the preferred structure.
        ''' </summary>
        Private Function SortPriority(ByVal RateStructure As String) As Integer
            Dim lRateStructure As API.ProductInfo.IRateStructure = CachedApplicationData.ApplicationDataCache.RateStructure(BusinessContext.OrgId, BusinessContext.OrgUnitId, RateStructure)
            Return CInt(lRateStructure.SortOrder)
        End Function  ' SortPriority()

        ''' <summary>
        ''' An invalid status change puts the status code back from _PreservedOrderMaster, so that
        ''' object must exist at this point. The container then raises ListChanged so bound lists
        ''' show the old value again.
        ''' </summary>
        Public Overrides Function OnOrderStatusChange() As Boolean
            If Not IsOrderStatusChangeValid Then
                OrderStatusCode.Code = _PreservedOrderMaster.GetValue("OrderStatusCode", 0)
                If Container IsNot Nothing Then
                    DirectCast(Container, CALNENIX.API.Core.BusinessObjectCollection).RaiseListChanged()
                End If
                Return False
            End If
            ' A valid change recomputes the lines unless the order has no lines or the new status
            ' is "C"; a failed recompute makes the change fail.
            If Details.Count > 0 AndAlso Not (Utilities.StringsEqual(OrderStatusCodeString, "C")) Then
                If Not (RecomputeOrderLines("OrderStatusCode", OrderStatusCode, 0)) Then
                    Return False
                End If
            End If
            Return True
        End Function

        Public Overrides ReadOnly Property OrderFinancialAnalysis() As CALNENIX.API.Core.IOrderFinancialAnalysis
            Get
                ' Created and filled for the current OrderNumber on first access only; later reads
                ' return the cached object. Container must be set on the first read.
                If _OrderFinancialAnalysis Is Nothing Then
                    _OrderFinancialAnalysis = New OrderFinancialAnalysis(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId)
                    _OrderFinancialAnalysis.Fill(OrderNumber)
                End If
                Return _OrderFinancialAnalysis
            End Get
        End Property

        Private Function IsOrderRenewable(Optional ByVal oLineNumber As Integer = 0, Optional ByVal AddValidationIssue As Boolean = False) As Boolean
            Dim lReturn As Boolean = False

            If Not Utilities.StringsEqual(Me.OrderStatusCodeString, "P") Then
                If oLineNumber > 0 Then
                    Dim lOrdLine As IOrderDetail = CType(Me.Details.FindObject("OrderLineNumber", oLineNumber), IOrderDetail)
                    If lOrdLine IsNot Nothing Then
                        lReturn = lOrdLine.IsOrderLineRenewable(AddValidationIssue)
                    End If
                Else
                    Me.ExpiredOrdersMessageResponse = 5
                    For ilines As Integer = 0 To Me.Details.Count - 1
                        If Me.Details(ilines).IsOrderLineRenewable(AddValidationIssue) Then
                            lReturn = True
                            Exit For
                        Else
                            If Me.ExpiredOrdersMessageResponse = 0 Then
                                lReturn = False
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            Return lReturn
        End Function
        Public Overrides ReadOnly Property CanRenewOrder() As Boolean
            Get
                ' Checks the whole order and asks the lines not to add validation issues.
                Return Me.IsOrderRenewable(0, False)
            End Get
        End Property

        Public Overrides Function IsTxnBalanced(Optional ByVal OrderLineNumber As Integer = 0) As Boolean
            'TFS 2822: Rewrote this to use the Transactions collection instead of Transaction column on the Order.
            'Found that Order_Txn_No column does not always have a value even though live transactions exist.
            Dim lReturn As Boolean = False
            Dim da As Decimal = 0
            For Each lTxn As IARTransaction In Transactions
                For Each oDetail As IARTransactionDetail In lTxn.Details
                    If OrderLineNumber <= 0 OrElse oDetail.OrderLineNumber = OrderLineNumber Then
                        da += oDetail.BaseAmount
                    End If
                Next
            Next
            ' Balanced means the base amounts of the counted transaction detail rows (the given
            ' line's, or all of them for line 0) net to exactly zero.
            ' An order without transactions also counts as balanced.
            If da = 0 Then
                lReturn = True
            End If
            Return lReturn
        End Function
        ''' <summary>
        ''' Reads the parameter names and default values of the default 'ORD650' setup for this org
        ''' and org unit into a Hashtable keyed by parameter name. Returns Nothing when no row
        ''' matches; a parameter name that appears twice makes Hashtable.Add throw.
        ''' </summary>
        Private Function GetDefaultSetupforRenewal() As Hashtable
            Dim dsDefaultSetups As DataSet = Nothing
            Dim lRequestSet As RequestSet = Nothing
            Dim lResultSet As IResultSet = Nothing
            Dim lSimpleRequest As SimpleRequest
            Dim lStringBuilder As New System.Text.StringBuilder
            With lStringBuilder
                .Append("SELECT PARAMETER_NAME, DEFAULT_VALUE ")
                .Append(" FROM TRS_USER_PARAMETER TUP (NOLOCK) ")
                .Append(" INNER JOIN TRS_USER_SETUP TUS (NOLOCK) ")
                .Append(" ON TUP.ORG_ID = TUS.ORG_ID ")
                .Append(" AND TUP.ORG_UNIT_ID = TUS.ORG_UNIT_ID ")
                .Append(" AND TUP.SETUP_CODE = TUS.SETUP_CODE  ")
                .Append(" AND TUP.APPLICATION = TUS.APPLICATION ")
                .Append("WHERE TUS.ORG_ID = '")
                ' Quotes in the org and org-unit ids are doubled so each stays inside its SQL
                ' literal.
                .Append(Replace(OrganizationId, "'", "''"))
                .Append("' and TUS.ORG_UNIT_ID = '")
                .Append(Replace(OrganizationUnitId, "'", "''"))
                .Append("' AND TUS.APPLICATION = 'ORD650' ")
                .Append(" AND TUS.DEFAULT_FLAG = 'Y' ")
            End With
            lSimpleRequest = New SimpleRequest("RenewaldefaultSetup", lStringBuilder.ToString, Nothing)
            lRequestSet = New RequestSet
            lResultSet = [Global].App.GetData(lSimpleRequest)
            dsDefaultSetups = lResultSet.Unpack()

            If lRequestSet IsNot Nothing Then
                lRequestSet.Clear()
                lRequestSet = Nothing
            End If
            ' Every level of the result is checked for Nothing or emptiness before rows are read.
            If dsDefaultSetups IsNot Nothing AndAlso dsDefaultSetups.Tables IsNot Nothing AndAlso dsDefaultSetups.Tables.Count > 0 AndAlso dsDefaultSetups.Tables(0).Rows IsNot Nothing AndAlso dsDefaultSetups.Tables(0).Rows.Count > 0 Then
                Dim lSetup As DataRow
                Dim lHasDefaultSetup As New Hashtable
                For Each lSetup In dsDefaultSetups.Tables(0).Rows
                    lHasDefaultSetup.Add(lSetup.Item(0), lSetup.Item(1))
                Next
                Return lHasDefaultSetup
            Else
                Return Nothing
            End If
        End Function

#End Region

    End Class

End Namespace
