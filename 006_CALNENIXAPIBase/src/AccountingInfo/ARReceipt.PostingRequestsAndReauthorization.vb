' Builds the SQL requests that an AR receipt adds to a save, and runs receipt transfers with
' credit card pre-authorization renewal. AddReceiptPostingRequest looks at the receipt's state,
' its status change and its parent batch. It then appends distribution, batch-detail and
' auto-renew requests to the caller's RequestSet, using checks on the request text to decide
' whether transaction commands must be added first. CommandForReceiptTransfer gates a transfer on
' date and recycling rules and calls RevalidatePreAuthorizations for any deferred share; it
' returns a set that ExecuteReceiptTransfer saves and reads back. Revalidation queries expiring
' deferred authorizations, sums this receipt's deferred transactions and calls
' RenewExpiredPreAuth, which issues a SALE and may retry once. The lazily built ReceiptDetails
' cache is reset by InitializeReceiptDetails.
Imports System.Text
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Base.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.ValidationIssues
Imports CALNENIX.Common
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.AccountingInfo
Imports CALNENIX.Interfaces

Namespace AccountingInfo

    Partial Public Class ARReceipt
        Inherits CALNENIX.API.Generated.AccountingInfo.ARReceipt

#Region "'Imported' fields"
#End Region

#Region "Methods"
        ''' <summary>
        ''' Appends this receipt's posting work to oRequestSet. The text checks below only see
        ''' requests already in the set, so whether transaction commands get added here depends on
        ''' what the caller queued before this call.
        ''' </summary>
        Private Sub AddReceiptPostingRequest(ByRef oRequestSet As RequestSet)
            Dim PostingIsReversing As Boolean = False
            Dim currentBatch As IARBatch
            Dim oSimpleRequest As SimpleRequest

            ' The first branch covers a modified receipt whose stored status was not "C" and whose
            ' current status is "C", e.g. "A" changed to "C". Every other case, including a
            ' receipt whose stored status was already "C", goes to the Else branch.
            If (Me.ObjectState = BusinessObjectState.Modified AndAlso Me.SourceRow("receipt_status_code", DataRowVersion.Original) <> "C") And ReceiptStatusCodeString = "C" Then
                'if a reversed receipt exists for actual balances, make sure its posted
                ' by issueing receipt dist command.
                If ReversedReceiptCanBeDistributed(oRequestSet) Then
                    ' The reverse distribution is only queued when some request already in the set
                    ' inserts into FAR_TXN, so it comes after those inserts in the same set.
                    oSimpleRequest = New SimpleRequest("Post Receipt", CommandForReceiptDistribution("REVERSE_RECEIPT"))
                    oRequestSet.Add(oSimpleRequest)
                End If
                ' The batch detail update is queued once: clearing the flag here keeps a later
                ' call on this object from queuing it again until the flag is set back.
                If _UpdateBatchDetail Then
                    oSimpleRequest = New SimpleRequest("Update Batch Detail", CommandToUpdateBatchDetailTable())
                    oRequestSet.Add(oSimpleRequest)
                    _UpdateBatchDetail = False
                    Exit Sub
                End If
            Else
                ' PostingIsReversing stays False unless the parent object is an IARBatch.
                If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IARBatch Then
                    currentBatch = CType(Me.ParentObject, IARBatch)
                    ' True only when the parent batch is modified, its current status is POSTED,
                    ' and its stored BatchStatusCode differs from the upper-cased current status.
                    ' For example, stored "OPEN" with current "POSTED" gives True, while a batch
                    ' that was already POSTED gives False.
                    PostingIsReversing = DirectCast(currentBatch, IBusinessObject).ObjectState = BusinessObjectState.Modified _
                        AndAlso Common.Utilities.StringsEqual(currentBatch.BatchStatusCodeString, "POSTED") _
                        AndAlso Not Common.Utilities.StringsEqual(currentBatch.BatchStatusCodeString.ToUpper, CStr(DirectCast(currentBatch, IBusinessObject).GetOriginalPropertyValue("BatchStatusCode")))
                End If

                ' An Added or Modified receipt always passes. An otherwise unchanged receipt
                ' passes only when it and at least one of its transactions are dirty and the
                ' parent batch is not being posted in this save.
                If Me.ObjectState = BusinessObjectState.Added OrElse
                    Me.ObjectState = BusinessObjectState.Modified OrElse
                    (PostingIsReversing = False AndAlso
                     IsDirty AndAlso (From txn As IARTransaction In Transactions Where txn.IsDirty Select txn).Any()) Then

                    ' An unposted receipt always continues; a posted receipt is reprocessed only
                    ' when it and at least one of its transactions are dirty.
                    If PostedFlag = False OrElse
                       (PostedFlag = True AndAlso IsDirty AndAlso (From txn As IARTransaction In Transactions Where txn.IsDirty Select txn).Any()) Then

                        If Common.Utilities.StringsEqual(ReceiptStatusCodeString, "A") Then

                            ' Distribution is queued for the "LCK001" application (compared
                            ' upper-cased) or when the receipt's batch type is Grandpa, Papa or
                            ' DepositBatch. Receipts in other batches get no posting request from
                            ' this method.
                            If Application.ToUpper = "LCK001" OrElse (BatchInfo IsNot Nothing AndAlso (BatchInfo.BatchType = BatchType.Grandpa OrElse BatchInfo.BatchType = BatchType.Papa OrElse BatchInfo.BatchType = BatchType.DepositBatch)) Then

                                ' When no request in the set touches FAR_TXN yet, the transaction
                                ' commands are added here, so they come before the distribution
                                ' call queued next.
                                If Not ReceiptCanBeDistributed(oRequestSet) Then
                                    oRequestSet.Add(Transactions.GetCommands())
                                End If

                                oSimpleRequest = New SimpleRequest("Post Receipt", CommandForReceiptDistribution("POST_NEW_RECEIPT"))
                                oRequestSet.Add(oSimpleRequest)

                                'Add the proc "usp_UpdateAutoRenewCCInfo"
                                If Me.ObjectState = BusinessObjectState.Added AndAlso Me.IsCreditCardReceipt Then
                                    ' The auto-renew request is only built for new credit card
                                    ' receipts, and only when one of these two flags asks for it.
                                    If Me.AutoRenewToCCFlag OrElse Me.AddCCToOrderLine Then
                                        AddRequestToUpdateAutoRenewCCForOrderDetails(oRequestSet)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Queues a call to usp_UpdateAutoRenewCCInfo with the receipt number followed by up to two
        ''' string arguments of ORDERLINEINFO elements. With an empty or missing list and
        ''' AddCCToOrderLine False, only the receipt number is sent.
        ''' </summary>
        Private Sub AddRequestToUpdateAutoRenewCCForOrderDetails(ByRef oRequestSet As RequestSet)
            Dim sql As New System.Text.StringBuilder
            With sql
                .Append(" usp_UpdateAutoRenewCCInfo ")
                .Append(Me.ReceiptNumber.ToString())

                'Write the sql to add the orderNo and orderLine
                If Me.OrderNumberAndLinesForAutoRenew IsNot Nothing AndAlso Me.OrderNumberAndLinesForAutoRenew.Count > 0 Then
                    .Append(", '")
                    For Each orderLine As Tuple(Of String, Integer) In Me.OrderNumberAndLinesForAutoRenew
                        .AppendFormat("<{0} ", "ORDERLINEINFO")
                        ' Single quotes in the order number are doubled because the whole XML sits
                        ' inside a single-quoted SQL literal; the {1} slot supplies the double
                        ' quotes around the attribute value.
                        .AppendFormat("ORDER_NO={1}{0}{1}", Replace(orderLine.Item1, "'", "''"), """")
                        .Append(" ")
                        .AppendFormat("ORDER_LINE_NUMBER={1}{0}{1}", orderLine.Item2, """")
                        .Append(" />")
                    Next
                    .Append("'")
                End If

                ' This adds a separate argument holding the first receipt detail's order number
                ' with line number 0. ReceiptDetails must therefore have at least one entry
                ' whenever this flag is set.
                If Me.AddCCToOrderLine Then
                    Dim orderNumber As String = Me.ReceiptDetails(0).OrderNumber
                    .AppendFormat(", '<ORDERLINEINFO ORDER_NO={1}{0}{1} ", Replace(orderNumber, "'", "''"), """")
                    .Append("ORDER_LINE_NUMBER=""0"" />'")
                End If
            End With

            Dim oSimpleRequest As New SimpleRequest("UpdateAutoRenewCCInfo", sql.ToString())
            oRequestSet.Add(oSimpleRequest)

        End Sub

        ''' <summary>
        ''' Returns "usp_DistributeReceipt &lt;receipt number&gt;,&lt;quoted reason&gt;,&lt;quoted
        ''' upper-cased operator alias&gt;,0". In this class the reason is either "POST_NEW_RECEIPT"
        ''' or "REVERSE_RECEIPT".
        ''' </summary>
        Private Function CommandForReceiptDistribution(ReasonForCalling As String) As String
            Dim oStringBuilder As New StringBuilder
            Dim sDelimiter As String = ","

            With oStringBuilder
                .Append("usp_DistributeReceipt ")
                .Append(ReceiptNumber.ToString())
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(ReasonForCalling))
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(AddModOperatorAlias.ToUpper))
                .Append(sDelimiter)
                .Append(0.ToString())
            End With

            Return oStringBuilder.ToString
        End Function

        ''' <summary>
        ''' Builds an UPDATE of FAR_BATCH_DETAIL that overwrites five calculated and deferred totals
        ''' with the values held in this object's fields. The row is matched by organization, unit,
        ''' batch, receipt type and currency; numbers are appended unquoted and string keys go
        ''' through QuoteString.
        ''' </summary>
        Private Function CommandToUpdateBatchDetailTable() As String
            Dim oStringBuilder As New StringBuilder
            Dim sDelimiter As String = ","

            With oStringBuilder
                .Append("Update FAR_BATCH_DETAIL set ")
                .Append("CALCULATED_COUNT = ")
                .Append(Me._CalculatedCount)
                .Append(", BASE_CALCULATED_AMOUNT = ")
                .Append(Me._BaseCalculatedAmount)
                .Append(", ACTUAL_CALCULATED_AMOUNT = ")
                .Append(Me._ActualCalculatedAmount)
                .Append(", BASE_DEFERRED_AMOUNT = ")
                .Append(Me._BaseDeferredAmount)
                .Append(", ACTUAL_DEFERRED_AMOUNT = ")
                .Append(Me._ActualDeferredAmount)
                .Append(" where ORG_ID = ")
                .Append(Functions.QuoteString(OrganizationId))
                .Append(" and ORG_UNIT_ID = ")
                .Append(Functions.QuoteString(OrganizationUnitId))
                .Append(" and BATCH = ")
                .Append(Functions.QuoteString(Batch))
                .Append(" and RECEIPT_TYPE_CODE = ")
                .Append(Functions.QuoteString(ReceiptTypeCodeString))
                .Append(" and CURRENCY_CODE = ")
                .Append(Functions.QuoteString(CurrencyCode))
            End With

            Return oStringBuilder.ToString
        End Function

        ''' <summary>
        ''' Returns True as soon as any request's upper-cased SQL contains " FAR_TXN", leading space
        ''' included. With no match the loop ends and the function returns the Boolean default
        ''' False, which makes the caller add the transaction commands.
        ''' </summary>
        Private Function ReceiptCanBeDistributed(ByVal oRequestSet As RequestSet) As Boolean
            For Each item As IRequest In CType(oRequestSet, System.Collections.CollectionBase)
                If (item.SQL.ToUpper.Contains(" FAR_TXN")) Then
                    Return True
                End If
            Next
        End Function

        ''' <summary>
        ''' Same scan, but it needs the text "INSERT FAR_TXN", so an update or delete of FAR_TXN
        ''' does not count. An empty set gives False.
        ''' </summary>
        Private Function ReversedReceiptCanBeDistributed(ByVal oRequestSet As RequestSet) As Boolean
            For Each item As IRequest In CType(oRequestSet, System.Collections.CollectionBase)
                If (item.SQL.ToUpper.Contains("INSERT FAR_TXN")) Then
                    Return True
                End If
            Next
        End Function

        ''' <summary>
        ''' Saves the request set and reads a single result row with Success and Message columns. On
        ''' success it clears the ReceiptTransferWasNotSuccessful issue and returns True.
        ''' </summary>
        Private Function ExecuteReceiptTransfer(ByVal oRequestSet As RequestSet) As Boolean

            Dim oResultSet As IResultSet
            Dim oDataSet As DataSet

            oResultSet = SaveData(oRequestSet)

            oDataSet = oResultSet.Unpack

            ' With no dataset, no tables or no rows, the method returns False without asserting or
            ' clearing the issue, so any earlier issue state is left as it was.
            If (Not oDataSet Is Nothing AndAlso oDataSet.Tables.Count > 0) Then
                If Not oDataSet.Tables(0).Rows.Count = 0 Then
                    If CBool(oDataSet.Tables(0).Rows(0).Item("Success")) Then
                        ReceiptTransferWasNotSuccessful.Assert(False, Me, "")
                        Return (True)
                    Else
                        ' On failure the issue is raised with the Message column of the first row.
                        ReceiptTransferWasNotSuccessful.Assert(True, Me, CStr(oDataSet.Tables(0).Rows(0).Item("Message")))
                    End If
                End If
            End If

            Return (False)

        End Function

        ''' <summary>
        ''' Returns Nothing when the transfer is blocked or pre-authorizations fail; otherwise
        ''' returns a set with up to two usp_TransferReceipt requests. When both amounts are zero or
        ''' less the set is empty, so callers must tell Nothing apart from an empty set. The
        ''' TransferMode argument is overwritten below.
        ''' </summary>
        Private Function CommandForReceiptTransfer(ByVal TransferMode As String, _
            ByVal FromOrderNumber As String, _
            ByVal FromOrderLineNumber As Integer, _
            ByVal CurrencyFrom As String, _
            ByVal ToOrderNumber As String, _
            ByVal ToOrderLineNumber As Integer, _
            ByVal CurrencyTo As String, _
            ByVal ActualAmountToTransfer As Decimal, _
            Optional ByVal ChangePayorMasterCustomerID As String = "null", _
            Optional ByVal ChangePayorSubCustomerID As Integer = 0, _
            Optional ByVal UseAdjustmentBatch As Boolean = True) As RequestSet


            Dim bReceiptTransfer As Boolean
            Dim bReceiptMethod As Boolean

            Dim oRequestSet As New RequestSet

            bReceiptTransfer = False

            Dim dailyLimitDate As Date
            ' The limit date is the receipt's added date plus the unit's EFT681ResultWaitDays. For
            ' example, a receipt added on the 1st with 3 wait days has a limit of the 4th.
            dailyLimitDate = Me.AddedOn.Date.AddDays(CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(OrganizationId, OrganizationUnitId).EFT681ResultWaitDays)
            ' Only the "EFT680" application is blocked, and only while the server date is before
            ' the limit. In the example above, a transfer on the 3rd is refused and one on the 4th
            ' is allowed.
            bReceiptTransfer = Application = "EFT680" AndAlso App.ServerDateTime.Date < dailyLimitDate
            ' The issue is asserted with the same flag that blocks the transfer, and both dates
            ' are passed for its message.
            EFTReceiptIssue.Assert(bReceiptTransfer, Me, "transfer", "transferred", Me.AddedOn.Date, dailyLimitDate)
            If (bReceiptTransfer) Then Return Nothing

            ' Any recycling end date other than Date.MinValue blocks the transfer, with the same
            ' Assert-then-return pattern.
            bReceiptMethod = Not Me.AuthorizationRecyclingEndDate = Date.MinValue
            FARReceiptIssue.Assert(bReceiptMethod, Me, "transfer", "transferred", Me.AuthorizationRecyclingEndDate)
            If (bReceiptMethod) Then Return Nothing

            ' The deferred share is handled first. If revalidation fails, Nothing is returned even
            ' when the order amount is positive, so no part of the transfer is queued.
            If XferFromDeferredCCTransferAmt > 0 Then
                'Validate Pre Auths 
                Dim bPreAuthValidated As Boolean
                bPreAuthValidated = Me.RevalidatePreAuthorizations()

                If bPreAuthValidated Then
                    TransferMode = "DEFERRED"
                    ' The deferred request always uses XferFromDeferredCCTransferAmt, not
                    ' ActualAmountToTransfer, with mode "DEFERRED".
                    oRequestSet.Add(GetCommandForReceiptTransfer(TransferMode, FromOrderNumber, FromOrderLineNumber, CurrencyFrom, ToOrderNumber, ToOrderLineNumber, CurrencyTo, Me.XferFromDeferredCCTransferAmt, ChangePayorMasterCustomerID, ChangePayorSubCustomerID, UseAdjustmentBatch))
                Else
                    'Invalid Pre Auths -- Stop processing and return nothing
                    Return Nothing
                End If
            End If
            'perform the order transfer AFTER the deferred transfer so that the deferred share is transferred first
            If ActualAmountToTransfer > 0 Then
                TransferMode = "ORDER"
                oRequestSet.Add(GetCommandForReceiptTransfer(TransferMode, FromOrderNumber, FromOrderLineNumber, CurrencyFrom, ToOrderNumber, ToOrderLineNumber, CurrencyTo, ActualAmountToTransfer, ChangePayorMasterCustomerID, ChangePayorSubCustomerID, UseAdjustmentBatch))
            End If

            Return (oRequestSet)

        End Function

        ''' <summary>
        ''' Builds "usp_TransferReceipt" followed by, in order: receipt, mode, from order, from
        ''' line, from currency, to order, to line, to currency, amount, payor master id, payor sub
        ''' id, operator, payment application, batch id, 0, and an optional 'N'. String values go
        ''' through QuoteString.
        ''' </summary>
        Private Function GetCommandForReceiptTransfer(ByVal TransferMode As String, _
            ByVal FromOrderNumber As String, _
            ByVal FromOrderLineNumber As Integer, _
            ByVal CurrencyFrom As String, _
            ByVal ToOrderNumber As String, _
            ByVal ToOrderLineNumber As Integer, _
            ByVal CurrencyTo As String, _
            ByVal ActualAmountToTransfer As Decimal, _
            Optional ByVal ChangePayorMasterCustomerID As String = "null", _
            Optional ByVal ChangePayorSubCustomerID As Integer = 0, _
            Optional ByVal UseAdjustmentBatch As Boolean = True) As IRequest

            Dim oRequest As SimpleRequest = Nothing
            Dim sql As New StringBuilder
            Dim strNull As String = "NULL"
            Dim sDelimiter As String = ","

            With sql
                .Append("usp_TransferReceipt ")
                .Append(Me.ReceiptNumber.ToString())
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(TransferMode))
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(FromOrderNumber))
                .Append(sDelimiter)
                .Append(FromOrderLineNumber.ToString)
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(CurrencyFrom))
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(ToOrderNumber))
                .Append(sDelimiter)
                .Append(ToOrderLineNumber.ToString)
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(CurrencyTo))
                .Append(sDelimiter)
                .Append(Common.Functions.InvariantDecimal(ActualAmountToTransfer))
                .Append(sDelimiter)
                ' The default "null" is written bare, so the procedure receives SQL NULL; any
                ' other id, including an empty string, is quoted. The match is case-sensitive, so
                ' "NULL" would be sent as a quoted string.
                If ChangePayorMasterCustomerID.Equals("null") Then
                    .Append(ChangePayorMasterCustomerID)
                Else
                    .Append(Common.Functions.QuoteString(ChangePayorMasterCustomerID))
                End If
                .Append(sDelimiter)
                .Append(ChangePayorSubCustomerID.ToString())
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString(AddModOperatorAlias.ToUpper))
                .Append(sDelimiter)
                .Append(Common.Functions.QuoteString([Global].GlobalPlaceholder.Fetch("PaymentApplication").ToUpper))
                .Append(sDelimiter)
                ' The batch id comes from the global financial batch for the context's
                ' organization and unit; without one, an empty quoted string is sent.
                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                    .Append(Common.Functions.QuoteString([Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchId))
                Else
                    .Append(Common.Functions.QuoteString(String.Empty))
                End If
                .Append(sDelimiter)
                .Append(0.ToString)
                ' The trailing 'N' is only appended when UseAdjustmentBatch is False; with the
                ' default True that argument is left out of the call entirely.
                If Not UseAdjustmentBatch Then
                    .Append(sDelimiter)
                    .Append(Common.Functions.QuoteString("N"))
                End If
            End With

            oRequest = New SimpleRequest("Transfer Receipt", sql.ToString)
            Return oRequest

        End Function

        ''' <summary>
        ''' Revalidates the rows returned by GetDataForReAuthorization and stops at the first
        ''' failure, raising ReAuthorizationofExpiredAuthReferenceIssue. A missing dataset or no
        ''' rows means nothing needs renewing, and the result is True.
        ''' </summary>
        Private Function RevalidatePreAuthorizations() As Boolean
            Dim revalidateAuthError As String = String.Empty
            Dim oDataset As DataSet
            ' Seeded with a comma so each number is stored as ",n," and looked up with commas on
            ' both sides. After 123 the string is ",123,", so 1234 is not mistaken for it.
            Dim receiptNoStr As String = ","
            Dim allAuthorizationsRevalidated As Boolean = True

            oDataset = Me.GetDataForReAuthorization()
            If Not oDataset Is Nothing AndAlso oDataset.Tables.Count > 0 AndAlso _
                oDataset.Tables(0).Rows.Count > 0 Then
                For Each oDataRow As DataRow In oDataset.Tables(0).Rows
                    Dim DistinctReceiptNo As String
                    DistinctReceiptNo = oDataRow.Item("receipt_no").ToString()
                    ' The query is filtered to this receipt's number, so only the first row is
                    ' revalidated; later rows, such as other order lines, are skipped.
                    If Not (receiptNoStr.Contains("," + DistinctReceiptNo + ",")) Then
                        receiptNoStr &= DistinctReceiptNo + ","
                        ' The literal False is passed for the ByRef communicationFailure argument,
                        ' so any value the callee sets there is discarded here.
                        allAuthorizationsRevalidated = Me.ReValidateAuthorization(CStr(oDataRow("order_no")), _
                              CInt(oDataRow("order_line_no")), _
                              CLng(oDataRow("receipt_no")), _
                              CStr(oDataRow("deferred_auth_reference")), _
                              CLng(oDataRow("cus_credit_card_profile_id")), _
                              CStr(oDataRow("receipt_type_code")), _
                              CStr(oDataRow("currency_code")), _
                              CDec(oDataRow("xrate")), _
                              CStr(oDataRow("cc_reference")), _
                              "FAR008", revalidateAuthError, False)

                        'Invalid Auth reference -- Stop processing and return nothing
                        If (Not allAuthorizationsRevalidated) Then Exit For
                    End If
                Next
            End If
            ' The negated result is asserted, so the issue is raised only when some revalidation
            ' failed.
            ReAuthorizationofExpiredAuthReferenceIssue.Assert(Not allAuthorizationsRevalidated, Me)
            Return allAuthorizationsRevalidated
        End Function

        ''' <summary>
        ''' Selects, for this receipt, the type '9' transactions tied to deferred receipts that need
        ''' renewing. A row qualifies when its deferred authorization expired before today, its card
        ''' expired before today, or its original authorization already has a SALE request. Rows are
        ''' grouped per order line and authorization.
        ''' </summary>
        Private Function GetDataForReAuthorization() As DataSet
            Dim sql As New System.Text.StringBuilder
            With sql
                .AppendLine(" select 	odr.order_no, odr.order_line_no, f.actual_currency_code as currency_code, ")
                .AppendLine(" r.currency_code receipt_currency_code, r.receipt_no, r.xrate, r.receipt_type_code, ")
                .AppendLine(" r.cc_reference, odr.cus_credit_card_profile_id, odr.deferred_auth_reference, ")
                ' The sums are negated, so a net payment of -50 comes back as 50.
                .AppendLine(" -1*sum(f.base_amount) base_amount, -1*sum(f.payment_amount) payment_amount")
                .AppendLine(" from  far_txn f (nolock) inner join order_deferred_receipts odr (nolock) ")
                .AppendLine(" 	on odr.order_no = f.order_no  and	odr.order_line_no = f.order_line_no ")
                .AppendLine(" and	f.receipt_no = odr.deferred_receipt_no ")
                .AppendLine(" inner join far_receipt r(nolock) ")
                .AppendLine(" on	f.receipt_no = r.receipt_no ")
                .AppendLine(" and	f.txn_type_code = '9' ")
                ' dateadd(day,0,datediff(day,0,getdate())) strips the time and gives today at
                ' midnight, so an authorization expiring today does not match.
                .AppendLine(" and   (odr.deferred_cc_auth_exp_date < dateadd(day,(0),datediff(day,(0),getdate())) ")
                .AppendLine(" or    r.cc_expiration_date < dateadd(day,(0),datediff(day,(0),getdate())) ")
                .AppendLine(" or    exists (select 1 from ccp_req_ans (nolock) where ccp_req_ans.original_auth_reference = odr.deferred_auth_reference and ccp_req_ans.req_type_code = 'SALE')) ")
                .AppendLine(" Where f.receipt_no =" + Me.ReceiptNumber.ToString)
                .AppendLine(" group by  odr.order_no,  odr.order_line_no, f.actual_currency_code, r.receipt_no, ")
                .AppendLine(" r.currency_code, r.receipt_type_code, r.xrate, r.cc_reference, odr.cus_credit_card_profile_id, odr.deferred_auth_reference ")

                'It should not be a refund
                .AppendLine(" having sum(f.payment_amount) < 0")
            End With
            Dim oRequestSet As New RequestSet
            Dim oDataSet As DataSet
            ' Exceptions from the query are rethrown unchanged; the Finally block only drops the
            ' builder reference.
            Try
                Dim oSimpleRequest As SimpleRequest = New SimpleRequest("ReAuthorization Information", sql.ToString)
                oRequestSet.Add(oSimpleRequest)
                oDataSet = GetDataSet(oRequestSet)
            Catch ex As Exception
                Throw
            Finally
                sql = Nothing
            End Try
            Return oDataSet
        End Function

        ''' <summary>
        ''' The amounts sent for renewal come from this receipt's own Transactions rather than from
        ''' the dataset row. Every type "9" transaction is summed regardless of order line, and all
        ''' three sums stay zero when this receipt's CCReference is empty.
        ''' </summary>
        Private Function ReValidateAuthorization(ByVal OrderNo As String,
                                                 ByVal OrderLineNo As Integer,
                                                 ByVal ReceiptNumber As Long,
                                                 ByVal DeferredAuthReference As String,
                                                 ByVal CusCreditCardProfileId As Long,
                                                 ByVal ReceiptTypeCode As String,
                                                 ByVal CurrencyCode As String,
                                                 ByVal ExchangeRate As Decimal,
                                                 ByVal CCReference As String,
                                                 ByVal Application As String,
                                                 ByRef ErrorMessage As String,
                                                 ByRef communicationFailure As Boolean) As Boolean
            Dim depAmnt As Decimal = 0
            Dim depPaymntAmnt As Decimal = 0
            Dim depTaxAmount As Decimal = 0
            Dim CreditCardReqId As Long

            If (Me.CCReference.Length > 0) Then
                If (Not Transactions Is Nothing) Then
                    For Each oTxn As IARTransaction In Transactions
                        If ((oTxn.TransactionTypeCodeString = "9")) Then
                            ' Signs are flipped: a transaction with payment amount -50 and tax
                            ' ratio 0.1 adds 50 to the payment sum and 5 to the tax sum.
                            depAmnt += (-Decimal.One) * (oTxn.BaseAmount)
                            depPaymntAmnt += (-Decimal.One) * (oTxn.PaymentAmount)
                            depTaxAmount += (-Decimal.One) * oTxn.PaymentAmount * oTxn.OrderLineInfo.TaxRatio
                        End If
                    Next
                End If
            End If

            ' Passing UseOriginalToken False makes a VERISIGN first attempt use profile id 0; the
            ' result of the renewal is returned directly.
            If Not (Me.RenewExpiredPreAuth(DeferredAuthReference, CusCreditCardProfileId, depAmnt, depPaymntAmnt, False, _
                                     CreditCardReqId, ErrorMessage, communicationFailure, depTaxAmount)) _
                           Then Return False
            Return True

        End Function

        ''' <summary>
        ''' Attempt to renew a pre-auth for the specified amount.
        ''' Return TRUE on success. FALSE otherwise.
        ''' </summary>
        ''' <param name="DeferredAuthReference"></param>
        ''' <param name="DeferredBaseAmount"></param>
        ''' <param name="DeferredPaymentAmount"></param>
        ''' <param name="UseOriginalToken">Pass FALSE if the pre-auth should be processed using the profile from the CCP_REQ_ANS</param>
        ''' <param name="NewCCPReqID">Reference to the credit card Req Id of the new auth if successful, 0 if not.</param>
        ''' <param name="ErrorMessage"></param>
        ''' <param name="IsNetworkError"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function RenewExpiredPreAuth(ByVal DeferredAuthReference As String, ByVal CusCreditCardProfileId As Long, ByVal DeferredBaseAmount As Decimal, ByVal DeferredPaymentAmount As Decimal, ByVal UseOriginalToken As Boolean, _
        ByRef NewCCPReqID As Long, ByRef ErrorMessage As String, ByRef IsNetworkError As Boolean, Optional ByVal DeferredTaxAmount As Decimal = 0) As Boolean

            IsNetworkError = True

            'Get the previous credit card request
            Dim af As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers = [Global].GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
            ' The original request is found by its authorization reference, and only the first
            ' match is used below.
            af.Filter.Add("AuthReference", DeferredAuthReference)
            af.Fill()

            If af.Count = 0 Then
                ErrorMessage = "Invalid Credit Card Authroziation reference " & DeferredAuthReference
                Return False
            End If

            'Auth the new amount
            Dim ccpi As New CCProcessingInterface

            ' For VERISIGN on a first attempt the profile id is cleared to 0; other payment
            ' handlers always use the profile id they were given.
            If Common.Utilities.StringsEqual(af.Item(0).PaymentHandler, "VERISIGN") AndAlso Not UseOriginalToken Then CusCreditCardProfileId = 0

            ' The SALE is issued as a secondary transaction on the original request, for the
            ' payment, base and tax amounts computed by the caller, under the "FAR008"
            ' application. A return of 0 means no request was created.
            NewCCPReqID = ccpi.PerformSecondaryTransaction(af.Item(0).OrganizationId, _
                                                           af.Item(0).OrganizationUnitId, _
                                                           af.Item(0).CreditCardReqAnswerId, _
                                                           CusCreditCardProfileId, _
                                                           CALNENIX.Enumerations.CreditCardInfo.RequestType.SALE, _
                                                           DeferredPaymentAmount, _
                                                           DeferredBaseAmount, _
                                                           String.Empty, _
                                                           af.Item(0).ReceiptNumber, _
                                                           af.Item(0).OriginalReceiptNumber, _
                                                           0, _
                                                           "FAR008", _
                                                           ErrorMessage, _
                                                           DeferredTaxAmount, _
                                                           "Y")

            'Failed to create the ccp request
            If NewCCPReqID = 0 Then Return False

            'Refresh the object with the updated values
            af = [Global].GetCollection(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId, NamespaceEnum.CreditCardInfo, "CreditCardReqAnswers")
            ' The collection is reloaded by the new request id so its approval result can be read.
            af.Fill(NewCCPReqID)

            If af.Count = 0 Then
                ErrorMessage = "Invalid Credit Card Reqest Id " & NewCCPReqID.ToString
                Return False
            End If

            'Check to see if the new request succeeded
            If Not af.Item(0).ApprovedFlag Then
                '   the new request with the new token failed, try again this time using the original token
                'if UseOriginalToken is true then we already used the original token and now should stop processing.
                If Common.Utilities.StringsEqual(af.Item(0).PaymentHandler, "VERISIGN") AndAlso Not UseOriginalToken Then
                    ' The recursion goes at most one level deep, because the retry passes
                    ' UseOriginalToken True. The retry sends the same tax amount.
                    Return Me.RenewExpiredPreAuth(DeferredAuthReference, CusCreditCardProfileId, DeferredBaseAmount, DeferredPaymentAmount, True, _
                        NewCCPReqID, ErrorMessage, IsNetworkError, DeferredTaxAmount)
                Else
                    ' On a final rejection, the processor's reject reason replaces any earlier
                    ' error message.
                    ErrorMessage = af.Item(0).RejectReason
                    Return False
                End If

            End If

            ' True means an approved SALE now exists and NewCCPReqID holds its id; on the retry
            ' path that id comes from the second attempt.
            Return True
        End Function

        ''' <summary>
        ''' Runs a select directly through App.GetData. Any exception is turned into an
        ''' SQLValidationIssue naming this method and type, and Nothing is returned, so callers must
        ''' check for Nothing.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As SelectRequest) As DataSet
            Dim oRequestSet As RequestSet = Nothing
            Dim oResultSet As IResultSet = Nothing
            Dim oDataSet As DataSet = Nothing
            Try
                oRequestSet = New RequestSet
                oResultSet = App.GetData(pSelectRequest)
                oDataSet = oResultSet.Unpack
            Catch ex As Exception
                Me.ValidationIssues.Add(New SQLValidationIssue(ex.Message & " ReturnDataTableQuery " & Me.GetType.ToString))
            Finally
                If oRequestSet IsNot Nothing Then
                    oRequestSet.Clear()
                    oRequestSet = Nothing
                End If
            End Try
            Return (oDataSet)
        End Function

        ''' <summary>
        ''' Same as the SelectRequest overload, except that exceptions propagate to the caller
        ''' instead of becoming validation issues.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As SimpleRequest) As DataSet
            Dim oRequestSet As RequestSet = Nothing
            Dim oResultSet As IResultSet = Nothing
            Dim oDataSet As DataSet = Nothing
            Try
                oRequestSet = New RequestSet
                oResultSet = App.GetData(pSelectRequest)
                oDataSet = oResultSet.Unpack
            Catch ex As Exception
                Throw ex
            Finally
                If oRequestSet IsNot Nothing Then
                    oRequestSet.Clear()
                    oRequestSet = Nothing
                End If
            End Try
            Return (oDataSet)
        End Function

#End Region

#Region "'Imported' Properties"
        ''' <summary>
        ''' Built on first read from the current Transactions and then cached. Later changes to
        ''' Transactions are not reflected until InitializeReceiptDetails clears the cache.
        ''' </summary>
        <System.ComponentModel.Bindable(True)> _
        Public Overrides ReadOnly Property ReceiptDetails() As IReceiptDetails
            Get
                If _IReceiptDetails Is Nothing Then
                    _IReceiptDetails = New ReceiptDetails(Me.Container.BusinessContext.OrgId, _
                                        Me.Container.BusinessContext.OrgUnitId)
                    _IReceiptDetails.Fill(Me.Transactions)
                End If
                Return _IReceiptDetails
            End Get
        End Property
#End Region

#Region "'Imported' Methods"
        ''' <summary>
        ''' Dropping the cached details makes the next ReceiptDetails read rebuild them from
        ''' Transactions; always returns True.
        ''' </summary>
        Public Overrides Function InitializeReceiptDetails() As Boolean
            _IReceiptDetails = Nothing
            Return True
        End Function

        ''' <summary>
        ''' Zeroes the base and actual amounts of this receipt's type "1" transactions that have a
        ''' non-zero actual amount, and adds up their negated actual amounts. For a new receipt,
        ''' that total is moved out of the deposit and into the unapplied amount.
        ''' </summary>
        Public Overrides Function InitializeFarTxns() As Boolean
            Dim deleteActualEarnedInterest As Decimal
            Dim txn As IARTransaction

            If Transactions.Count > 0 Then
                For Each txn In Me.Transactions
                    ' Transactions with another receipt number are left alone, as are type "1"
                    ' rows already at zero.
                    If txn.ReceiptNumber = Me.ReceiptNumber AndAlso txn.TransactionTypeCodeString = "1" AndAlso txn.ActualAmount <> 0 Then
                        deleteActualEarnedInterest = deleteActualEarnedInterest + (txn.ActualAmount * -1)
                        txn.BaseAmount = 0
                        txn.ActualAmount = 0
                    End If
                Next

                If Me.ObjectState = BusinessObjectState.Added Then
                    ' Example: one type "1" transaction with actual -12.50 gives a total of 12.50.
                    ' A new receipt with deposit 100 and unapplied 0 ends with deposit 87.50,
                    ' unapplied 12.50 and PaymentAmount 12.50. Receipts that are not new keep
                    ' their totals, although their transactions are still zeroed.
                    ActualDepositAmount = ActualDepositAmount - Format(Common.Currency.Round(deleteActualEarnedInterest, Me.CurrencyCode), "#,###0.00")
                    UnappliedAmount = UnappliedAmount + Format(Common.Currency.Round(deleteActualEarnedInterest, Me.CurrencyCode), "#,###0.00")
                    ' PaymentAmount is reset to the rounded unapplied amount, not to the deposit.
                    PaymentAmount = CDec(Format(Common.Currency.Round(UnappliedAmount, Me.CurrencyCode), "#,###0.00"))
                End If
            End If

            Return True
        End Function

#End Region

#Region "Properties"

        ''' <summary>
        ''' Always False for a new object; otherwise the result follows accounting manager
        ''' membership.
        ''' </summary>
        Public Overrides ReadOnly Property CanViewPayorChangeHistory() As Boolean
            Get
                If Not Me.IsNewObjectFlag Then
                    Return CBool(Me.IsMemberOfAccountingManager)
                Else
                    Return CBool(False)
                End If
            End Get
        End Property

#End Region


    End Class

End Namespace
