' Builds the stored-procedure command text for sales and memo transactions. Answers questions
' about standing-order component lines, and about whether a line or a cancellation counts as
' proforma. Reacts to changes of ship address, ship customer, advertising contract, agency, rate
' structure and currency. The standing-order queries split the comma-separated result of
' GetRelatedLineNos and look each number up in Details. The change handlers return False to refuse
' or roll back a change, and share state through ValidationIssues, _PreservedOrderMaster,
' _PreventRecursion and the original row values; several end with RecomputeOrderLines so the order
' lines follow the header.
Imports System.Text
Imports System.Web
Imports Milerel.DataServices.Common.OrderRelatedTypes
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Generated.Command
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.DataObjects
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo

Namespace OrderInfo
Partial Public Class OrderMaster
    Inherits Generated.OrderInfo.OrderMaster

#Region "Private Routines"

#Region "Command Strings"

    ''' <summary>
    ''' Builds the usp_CallSalesTransaction call as one comma-separated string in a fixed argument
    ''' order: order number, line number, batch id, batch date, deposit, payment application
    ''' placeholder, operator alias, difference, original invoice, transfer flag and
    ''' return-to-inventory flag. OrderLineNumber is appended unquoted, so its default "NULL"
    ''' reaches the procedure as SQL NULL rather than as text.
    ''' </summary>
    Private Function CommandForSalesTransaction(Optional ByVal OrderLineNumber As String = "NULL", _
        Optional ByVal OriginalInvoiceNo As String = "", _
        Optional ByVal IsOnTransfer As String = "NO") As String
        Dim strTransCmd As New StringBuilder
        Dim cstrComma, cstrNull As String
        Dim dtmPrevTxnDayLine As Date = Nothing

        cstrComma = ","
        cstrNull = "NULL"

        With strTransCmd
            .Append("usp_CallSalesTransaction ")
            .Append(Functions.QuoteString(OrderNumber))
            .Append(cstrComma)
            .Append(OrderLineNumber)
            .Append(cstrComma)
            ' When IgnoreBatchInTXN returns False, the current financial batch of the organisation
            ' unit supplies both the batch id and its date. Otherwise the batch id is NULL and the
            ' date comes from dtmPrevTxnDayLine, or is NULL if that still holds Nothing.
            If Not IgnoreBatchInTXN(dtmPrevTxnDayLine, OrderLineNumber) Then
                .Append(Functions.QuoteString([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId))
                .Append(cstrComma)
                .Append(Functions.QuoteString(Functions.InvariantDateFormat([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date)))
            Else
                .Append(cstrNull)
                .Append(cstrComma)
                If dtmPrevTxnDayLine = Nothing Then
                    .Append(cstrNull)
                Else
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(dtmPrevTxnDayLine.Date)))
                End If
            End If

            .Append(cstrComma)
            .Append(cstrNull) 'Deposit Scenario - must be NULL
            .Append(cstrComma)
            .Append(Functions.QuoteString([Global].GlobalPlaceholder.Fetch("PaymentApplication")))
            .Append(cstrComma)
            .Append(Functions.QuoteString(AddModOperatorAlias.ToUpper))
            .Append(cstrComma)
            .Append(0.ToString) 'In UDV, operator chooses to enter the difference on invoice. It is always ZERO here.
            .Append(cstrComma)
            .Append(Functions.QuoteString(OriginalInvoiceNo)) 'Original Invoice Number (for sales credit only)
            .Append(cstrComma)
            .Append(Functions.QuoteString(IsOnTransfer)) 'Normally NO.
            .Append(cstrComma)
            ' When the flag is False the command carries "N" and the flag is then set to True, so
            ' a later call on the same object sends "Y" unless something else clears it.
            If IsReturnToInventory Then
                .Append(Functions.QuoteString("Y")) 'Return to inventory
            Else
                .Append(Functions.QuoteString("N")) 'Return to inventory
                IsReturnToInventory = True
            End If

        End With
        Return strTransCmd.ToString

    End Function

    ''' <summary>
    ''' Builds the usp_AddMemoTransaction call with the same batch rules as the sales command. The
    ''' two trailing invoice arguments are appended only when InvoiceNo is non-empty, so a call with
    ''' the defaults ends after the difference value.
    ''' </summary>
    Private Function CommandForMemoTransaction(ByVal OrderLineNumber As Integer, ByVal Comments As String, _
        Optional ByVal InvoiceNo As String = "", _
        Optional ByVal InvoiceDate As Date = Nothing) As String

        Dim strTransCmd As New StringBuilder
        Dim cstrComma, cstrNull As String
        Dim dtmPrevTxnDayLine As Date = Nothing

        cstrComma = ","
        cstrNull = "NULL"

        With strTransCmd
            .Append("usp_AddMemoTransaction ")
            .Append(Functions.QuoteString(OrderNumber))
            .Append(cstrComma)
            .Append(OrderLineNumber.ToString)
            .Append(cstrComma)
            .Append(Functions.QuoteString(Comments))
            .Append(cstrComma)
            If Not IgnoreBatchInTXN(dtmPrevTxnDayLine, OrderLineNumber) Then
                .Append(Functions.QuoteString([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId))
                .Append(cstrComma)
                .Append(Functions.QuoteString(Functions.InvariantDateFormat([Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate.Date)))
            Else
                .Append(cstrNull)
                .Append(cstrComma)
                If dtmPrevTxnDayLine = Nothing Then
                    .Append(cstrNull)
                Else
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(dtmPrevTxnDayLine.Date)))
                End If
            End If

            .Append(cstrComma)
            .Append(Functions.QuoteString([Global].GlobalPlaceholder.Fetch("PaymentApplication")))
            .Append(cstrComma)
            .Append(Functions.QuoteString(AddModOperatorAlias.ToUpper))
            .Append(cstrComma)
            .Append(0.ToString) 'In UDV, operator chooses to enter the difference on invoice. It is always ZERO here.

            If InvoiceNo.Length > 0 Then
                .Append(cstrComma)
                .Append(Functions.QuoteString(InvoiceNo))
                .Append(cstrComma)
                ' An unset InvoiceDate (Nothing, the minimum Date) is sent as NULL instead of a
                ' formatted date.
                If InvoiceDate = Nothing Then
                    .Append(cstrNull)
                Else
                    .Append(Functions.QuoteString(Functions.InvariantDateFormat(InvoiceDate)))
                End If
            End If
        End With
        Return strTransCmd.ToString

    End Function


#End Region



#End Region

#Region "Public Routines"

    ''' <summary>
    ''' The unshipped subset always keeps the main line, so more than one entry means at least one
    ''' component is still unshipped; for example "5,7" gives True and "5" gives False.
    ''' </summary>
    Public Overrides Function StandingOrderHasUnshippedComponents(ByVal LineToCheck As Integer) As Boolean

        Dim strLines() As String
        strLines = Split(StandingOrderLineNos(LineToCheck, True, False), ",")
        Return (strLines.Length > 1)

    End Function

    ''' <summary>
    ''' With related lines "5,6,7" where only 6 is shipped, the shipped subset is "5,6", so the
    ''' result is 2 - 1 = 1.
    ''' </summary>
    Public Overrides Function StandingOrderShippedComponentsNo(ByVal LineToCheck As Integer) As Integer

        Dim strLines() As String
        strLines = Split(StandingOrderLineNos(LineToCheck, False, True), ",")

        'Main line count will always be included, hence -1
        Return strLines.Length - 1

    End Function

    ''' <summary>
    ''' With both flags False the full related list is returned untouched. Otherwise a related line
    ''' is kept when ShippedOnly is set and it has fulfil status S without line status R. It is also
    ''' kept when NonShippedOnly is set and it is an INV line with line status B or fulfil status N,
    ''' or when it is MainLine itself. Every other line is skipped, and the trailing comma is
    ''' stripped at the end.
    ''' </summary>
    Public Overrides Function StandingOrderLineNos(ByVal MainLine As Integer, ByVal NonShippedOnly As Boolean, ByVal ShippedOnly As Boolean) As String

        Dim strLines() As String
        Dim odtl As IOrderDetail = Nothing
        Dim strRetVal As String = String.Empty
        Dim strb As StringBuilder = Nothing

        strRetVal = GetRelatedLineNos(MainLine)

        If NonShippedOnly = False AndAlso ShippedOnly = False Then Return strRetVal

        strb = New System.Text.StringBuilder
        strLines = Split(strRetVal, ",")

        For i As Integer = 0 To strLines.Length - 1
            ' CInt requires every entry of the related list to be numeric.
            odtl = Details.FindObject("OrderLineNumber", CInt(strLines(i)))

            If NonShippedOnly = False AndAlso ShippedOnly = False Then
            ElseIf ShippedOnly AndAlso odtl.FulfillStatusCodeString = "S" AndAlso Not odtl.LineStatusCodeString = "R" Then 'We need both the main and recurring lines to be shipped
            Else
                If odtl.Subsystem = "INV" AndAlso NonShippedOnly AndAlso _
                    (odtl.LineStatusCodeString = "B" OrElse odtl.FulfillStatusCodeString = "N") Then
                ElseIf Not odtl.OrderLineNumber = MainLine Then
                    Continue For
                End If
            End If

            strb.Append(strLines(i))
            strb.Append(",")
        Next

        strb.Remove(strb.Length - 1, 1) 'Remove the last comma
        Return strb.ToString

    End Function

    ''' <summary>
    ''' Without component checking, a line counts as proforma only when nothing has been paid on it.
    ''' With checking, the answer is False as soon as a related line is either status B or has a
    ''' fulfil status other than P and S, and also has a paid amount above zero. Lines fulfilled as
    ''' P or S, and not status B, are ignored whatever they paid.
    ''' </summary>
    Public Overrides Function IsStandingOrderProforma(ByVal OrderLineNo As Integer, ByVal CheckComponents As Boolean) As Boolean

        Dim strLines() As String
        Dim odtl As IOrderDetail = Nothing

        If CheckComponents = False Then
            odtl = Details.FindObject("OrderLineNumber", OrderLineNo)
            Return (odtl.PaidAmount = 0)
        End If

        strLines = Split(GetRelatedLineNos(OrderLineNo), ",")

        For i As Integer = 0 To strLines.Length - 1

            odtl = Details.FindObject("OrderLineNumber", CInt(strLines(i)))

            ' AndAlso binds tighter than OrElse, so this reads as B OrElse (not P AndAlso not S).
            If odtl.LineStatusCodeString = "B" OrElse odtl.FulfillStatusCodeString <> "P" AndAlso _
                odtl.FulfillStatusCodeString <> "S" Then
                If odtl.PaidAmount > 0 Then Return False
            End If

        Next

        Return True

    End Function


    ''' <summary>
    ''' A positive line number limits the check to that line's related lines; zero or a negative
    ''' value checks every detail. The result is True only when every checked line passes
    ''' IsDeemedProformaLine and none has posted type 1, 3 or 2 transactions summing below zero. For
    ''' example, three deemed-proforma lines with sums 0, 0 and -50 give -(-50) = 50 &gt; 0, so the
    ''' flag is set and the answer is False.
    ''' </summary>
    Public Overrides Function IsCancellationProforma(ByVal LineToBeCancelled As Long) As Boolean

        Dim strLines() As String
        Dim odtl As IOrderDetail = Nothing
        Dim blnAllSourceDocsAreNotProforma As Boolean
        Dim intCount, intSourcesCount As Integer
        Dim blnRetVal As Boolean

        If LineToBeCancelled > 0 Then
            strLines = Split(GetRelatedLineNos(LineToBeCancelled), ",")
        Else
            ReDim strLines(Details.Count - 1)
            For i As Integer = 0 To Details.Count - 1
                strLines(i) = Details(i).OrderLineNumber.ToString
            Next
        End If

        For i As Integer = 0 To strLines.Length - 1

            odtl = Details.FindObject("OrderLineNumber", CInt(strLines(i)))
            intCount += 1
            If IsDeemedProformaLine(odtl) Then intSourcesCount += 1

            ' Once the flag is True, further summing is skipped, but the loop continues so both
            ' counters still cover every line.
            If Not blnAllSourceDocsAreNotProforma Then
                blnAllSourceDocsAreNotProforma = SumFarTxnAmounts("1,3,2", odtl.OrderLineNumber) * -1 > 0
            End If

        Next

        'Cancellation is done by reversing out the original documents if:
        'All source documents are PROFORMA (have to check on the PROFORMA flag of the source document since its not exactly PROFORMA)
        '   AND
        'All source documents are not-PAID
        If intCount = intSourcesCount AndAlso Not blnAllSourceDocsAreNotProforma Then blnRetVal = True
        Return blnRetVal

    End Function

    ''' <summary>
    ''' Line statuses C, R, P, W and B make a line deemed proforma outright. For any other status
    ''' the line is deemed proforma if it is an uninvoiced INV, ADV or ECD line, has product type P
    ''' or CASH, or has both zero actual total and zero unit price. Anything else leaves through
    ''' Exit Function, which returns the Boolean default False.
    ''' </summary>
    Private Function IsDeemedProformaLine(ByVal oDetail As IOrderDetail) As Boolean

        Dim blnRetVal As Boolean = False

        'to have full control of the criteria all conditions are listed to determine the response

        If StringsEqual(oDetail.LineStatusCodeString, "C") Then
        ElseIf StringsEqual(oDetail.LineStatusCodeString, "R") Then
        ElseIf StringsEqual(oDetail.LineStatusCodeString, "P") Then
        ElseIf StringsEqual(oDetail.LineStatusCodeString, "W") Then
        ElseIf StringsEqual(oDetail.LineStatusCodeString, "B") Then
        Else
            If oDetail.InvoicePostedFlag = False AndAlso _
               StringsEqual(oDetail.Subsystem, "INV") Then
            ElseIf oDetail.InvoicePostedFlag = False AndAlso _
               StringsEqual(oDetail.Subsystem, "ADV") Then
            ElseIf oDetail.InvoicePostedFlag = False AndAlso _
                StringsEqual(oDetail.Subsystem, "ECD") Then
            ElseIf StringsEqual(oDetail.ProductTypeCodeString, "P") Then
            ElseIf oDetail.ActualTotalAmount = 0 AndAlso oDetail.ActualUnitPrice = 0 Then
            ElseIf StringsEqual(oDetail.ProductTypeCodeString, "CASH") Then
            Else
                Exit Function
            End If
        End If

        blnRetVal = True
        Return blnRetVal

    End Function

    ''' <summary>
    ''' Adds up ActualAmount of the order's AR transactions for one line. It counts only posted
    ''' transactions whose row is Unchanged, so unsaved new or edited rows are left out, and whose
    ''' type is neither 9 nor 5. pstrTxnType lists up to four type codes: an empty string sums every
    ''' qualifying type, while five or more codes fall to Case Else and the sum stays zero.
    ''' </summary>
    Private Function SumFarTxnAmounts(ByVal pstrTxnType As String, ByVal pintOrderLineNo As Integer, _
    Optional ByRef ReceiptNo As Long = Nothing) As Decimal
        Dim decSum As Decimal
        Dim farTxn As IARTransaction
        Dim intTxnTypeCount As Integer
        Dim strTxnCodes() As String = Nothing
        Try
            If pstrTxnType.Length <> 0 Then
                strTxnCodes = Split(pstrTxnType, ",")
                intTxnTypeCount = strTxnCodes.Length
            End If

            For Each farTxn In Transactions

                If pintOrderLineNo = farTxn.OrderLineNumber AndAlso _
                        farTxn.SourceRow.RowState = DataRowState.Unchanged AndAlso _
                        Not StringsEqual(farTxn.TransactionTypeCodeString, "9") AndAlso _
                        Not StringsEqual(farTxn.TransactionTypeCodeString, "5") AndAlso _
                        farTxn.PostedFlag Then    'Posted transactions only

                    ' The number of codes picks the branch, and each branch keeps a transaction
                    ' only if its type equals one of the listed codes; for example, "1,3,2" keeps
                    ' types 1, 3 and 2.
                    Select Case intTxnTypeCount
                        Case 0
                            decSum += farTxn.ActualAmount
                        Case 1
                            If Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(0)) Then Continue For
                            decSum += farTxn.ActualAmount
                        Case 2
                            If (Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(0)) AndAlso _
                                Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(1))) Then Continue For
                            decSum += farTxn.ActualAmount
                        Case 3
                            ' Only the three-code branch filters by receipt: ReceiptNo left at
                            ' Nothing is 0 and accepts any receipt, while a non-zero value keeps
                            ' only transactions with that receipt number.
                            If ReceiptNo = Nothing Then
                                If (Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(0)) AndAlso _
                                    Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(1)) AndAlso _
                                    Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(2))) Then Continue For
                                decSum += farTxn.ActualAmount
                            Else
                                If ReceiptNo = farTxn.ReceiptNumber Then
                                    If (Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(0)) AndAlso _
                                        Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(1)) AndAlso _
                                        Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(2))) Then Continue For
                                    decSum += farTxn.ActualAmount
                                Else 'We are not interested in this FAR txn, move to next one
                                    Continue For
                                End If
                            End If
                        Case 4
                            If (Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(0)) AndAlso _
                                Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(1)) AndAlso _
                                Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(2)) AndAlso _
                                Not StringsEqual(farTxn.TransactionTypeCodeString, strTxnCodes(3))) Then Continue For
                            decSum += farTxn.ActualAmount
                        Case Else 'Do nothing, highly improbable
                    End Select

                End If

            Next
            Return decSum
        Catch ex As Exception
            ' Callers receive a CalnenixException carrying only the original message.
            Throw New Exceptions.CalnenixException(ex.Message)
        End Try

    End Function


#End Region

#Region "Customer"

    ''' <summary>
    ''' A newly added order whose ship master customer was cleared while an address id remained has
    ''' the address reset to 0 and the change refused. Otherwise the address is loaded through
    ''' SetAddressInfo, and existing order lines are recomputed for the new ship address.
    ''' </summary>
    Public Overrides Function OnShipAddressChange() As Boolean

        'Scenario: Master customer was cleared
        If SourceRow.RowState = DataRowState.Added AndAlso ShipMasterCustomerId.Length = 0 AndAlso ShipAddressId <> 0 Then 'Since master and sub customers have just been loaded
            ShipAddressId = 0
            Return False
        End If

        If SetAddressInfo(OrderCustomer.ShipCustomer) = False Then Return False

        'Details exist? Prorated.
        If Details.Count > 0 Then RecomputeOrderLines("ShipAddressId", ShipAddressId, 0)

        Return True

    End Function

    ''' <summary>
    ''' Works in steps. An advertising contract pins the ship customer to its advertiser. The
    ''' ship-to customer's primary agency becomes the order's agency. SetCustomerInfo loads the
    ''' customer values, the rate structure is re-qualified, and, if lines exist, the master-change
    ''' question may be asked and lines recomputed.
    ''' </summary>
    Public Overrides Function OnShipCustomerChange() As Boolean

        'Order Summary, Order Builder needs the values to recalc country and queue
        Dim blnRetVal As Boolean = True
        Dim blnAskMasterChange As Boolean = True

        'Master and sub customer changes are tied to Set Customer Values Method
        'Lookup customers and evaluate the rate structure

        If AdvertisingContractId > 0 AndAlso Not AdvertisingContract Is Nothing _
            AndAlso (Not StringsEqual(AdvertisingContract.AdvertiserMasterCustomerId, ShipMasterCustomerId) _
                OrElse Not AdvertisingContract.AdvertiserSubCustomerId = ShipSubCustomerId) Then
            ' The contract's advertiser is written back before the issue is raised, so the refused
            ' change leaves the order on the contract customer.
            ShipMasterCustomerId = AdvertisingContract.AdvertiserMasterCustomerId
            ShipSubCustomerId = AdvertisingContract.AdvertiserSubCustomerId
            ValidationIssues.Add(New InvalidCustomerForContractIssue(Me, OrderCustomer.ShipCustomer))
            Return False
        End If

        If Not ShipToCustomer Is Nothing AndAlso _
           Not ShipToCustomer.AdvertisingCustomer Is Nothing AndAlso Not ShipToCustomer.AdvertisingCustomer.PrimaryAgencyCustomer Is Nothing Then
            AdvertisingAgencyMasterCustomerId = ShipToCustomer.AdvertisingCustomer.PrimaryAgencyMasterCustomerId
            AdvertisingAgencySubCustomerId = ShipToCustomer.AdvertisingCustomer.PrimaryAgencySubCustomerId
        End If

        ' On failure, the previous ship customer is restored from _PreservedOrderMaster when one
        ' exists, and a new order lacking a ship or bill master customer stops here. In other
        ' cases processing continues, but the method will return False.
        If SetCustomerInfo(False) = False Then
            If Not _PreservedOrderMaster Is Nothing Then
                ShipMasterCustomerId = CType(_PreservedOrderMaster.GetValue("ShipMasterCustomerId", 0), String)
                ShipSubCustomerId = CType(_PreservedOrderMaster.GetValue("ShipSubCustomerId", 0), Integer)
                Return False
            ElseIf Me.ObjectState = BusinessObjectState.Added Then 'And the chain resolution failed to get a match to auto assign, then we complain and enforce the correct master customer to be entered
                If ShipMasterCustomerId.Length = 0 OrElse BillMasterCustomerId.Length = 0 Then Return False
            End If

            'For add transaction, there are checks to make sure that the master/sub of the ship/bill customer being set. As we proceed to overwrite the sub ship customer
            'We chose at least not to enforce the chain resolution from the GUI, since we know that we already enforced it from the business rules.
            blnRetVal = False
        End If

        'Rate structure is a dependent to customer field, 
        'Customer is linked to rate structure H, J, X combinations *** the reason for full blown fixing above
        Dim strCurrStruct = GetQualifiedStructure()

        ' An empty rate structure takes the qualified one. One still in QualifiedRateStructures is
        ' replaced only when the qualified one sorts earlier; for example, priority 1 against a
        ' current 3 gives 1 < 3, so it is replaced. One no longer qualified is always replaced.
        If RateStructureString.Length = 0 Then
            RateStructure.Code = strCurrStruct
        ElseIf QualifiedRateStructures.Contains(RateStructureString) Then
            If SortPriority(strCurrStruct) < SortPriority(RateStructureString) Then
                RateStructure.Code = strCurrStruct
            End If
        Else
            RateStructure.Code = strCurrStruct
        End If
        Dim strMasterChangeKey As String = MasterCustomerChangeIssue.GetKey(Me)

        ' The master-change question is skipped when the ship master and sub customer still match
        ' their original values, or when any newly added line came from a transfer.
        If StringsEqual(ShipMasterCustomerId, CStr(GetOriginalPropertyValue("ShipMasterCustomerId"))) _
               AndAlso ShipSubCustomerId = CInt(GetOriginalPropertyValue("ShipSubCustomerId")) Then
            blnAskMasterChange = False
        End If

        If Details.Count > 0 Then
            For Each oDetail As IOrderDetail In Details
                If oDetail.ObjectState = BusinessObjectState.Added And oDetail.TransferFromOrder.Length > 0 Then
                    'Do not ask the question to change master for normal transfer operation, as this is the last operation of the other transfer group
                    blnAskMasterChange = False
                    Exit For
                End If
            Next

            ' A False from HandleMasterChangeIssue means the user declined and the old customer
            ' was restored, so nothing else runs. Once the issue is answered, lines are recomputed
            ' with the new master customer's rates.
            If blnAskMasterChange Then
                If Not HandleMasterChangeIssue() Then Return False
                If ValidationIssues.Contains(strMasterChangeKey) Then
                    If ValidationIssues.Item(strMasterChangeKey).Responded Then
                        'Apply the rate associated with the new master customer number
                        RecomputeOrderLines("ShipMasterCustomerId", ShipMasterCustomerId, 0)
                    End If
                End If

            End If
            'Added because recalculation of order lines logic now puts the current master customer id of order header ship customer
            If ValidationIssues.Contains(strMasterChangeKey) AndAlso ValidationIssues.Item(strMasterChangeKey).Responded Then
                ValidationIssues.Remove(strMasterChangeKey)
            End If
        End If


        Return blnRetVal

    End Function

    ''' <summary>
    ''' Returns True as soon as one order line carries its own ship master customer id;
    ''' HandleMasterChangeIssue uses this to skip the question when no line would be affected.
    ''' </summary>
    Private Function IsDetailCustomerAvailable() As Boolean

        Dim blnRetVal As Boolean

        For Each odtl As IOrderDetail In Details
            If odtl.ShipMasterCustomerId.Length > 0 Then
                blnRetVal = True
                Exit For
            End If
        Next

        Return blnRetVal

    End Function

    'It is assumed that there are order lines in this case
    Private Function HandleMasterChangeIssue() As Boolean

        ' Creates the master-change issue once, recording the previous ship customer, sub
        ' customer, address id and address type. These come from the original DataRow version for
        ' a modified order without preserved values, or from _PreservedOrderMaster when it exists.
        ' A newly added order without preserved values gets no issue and returns True.
        Dim cstrIssueKey As String
        Dim issMasterChange As MasterCustomerChangeIssue = Nothing

        If Not IsDetailCustomerAvailable() Then Return True

        cstrIssueKey = MasterCustomerChangeIssue.GetKey(Me)

        If Not ValidationIssues.Contains(cstrIssueKey) Then
            issMasterChange = New MasterCustomerChangeIssue(Me)
            If ObjectState = BusinessObjectState.Modified AndAlso _PreservedOrderMaster Is Nothing Then
                issMasterChange.PreviousCustomer = SourceRow.Item("ship_master_customer_id", DataRowVersion.Original)
                issMasterChange.PreviousSubCustomer = SourceRow.Item("ship_sub_customer_id", DataRowVersion.Original)
                issMasterChange.PreviousAddressId = SourceRow.Item("ship_address_id", DataRowVersion.Original)
                issMasterChange.PreviousAddressTypeCode = SourceRow.Item("ship_address_type_code", DataRowVersion.Original)

                ValidationIssues.Add(issMasterChange)
            ElseIf Not _PreservedOrderMaster Is Nothing Then
                issMasterChange.PreviousCustomer = _PreservedOrderMaster.GetValue("ShipMasterCustomerId", 0)
                issMasterChange.PreviousSubCustomer = _PreservedOrderMaster.GetValue("ShipSubCustomerId", 0)
                issMasterChange.PreviousAddressId = _PreservedOrderMaster.GetValue("ShipAddressId", 0)
                issMasterChange.PreviousAddressTypeCode = _PreservedOrderMaster.GetValue("ShipAddressTypeCode", 0)

                ValidationIssues.Add(issMasterChange)
            End If
        End If

        If ValidationIssues.Contains(cstrIssueKey) AndAlso ValidationIssues.Item(cstrIssueKey).Responded Then
            issMasterChange = ValidationIssues.Item(cstrIssueKey)

            ' A No answer restores all four previous values with _PreventRecursion set during the
            ' assignments, removes the issue so it can be raised again, and returns False. A Yes
            ' answer, or an unanswered issue, returns True.
            If issMasterChange.Response.StandardResponseValue = StandardResponseEnum.No Then
                _PreventRecursion = True
                ShipMasterCustomerId = issMasterChange.PreviousCustomer
                ShipSubCustomerId = issMasterChange.PreviousSubCustomer
                ShipAddressTypeCode.Code = issMasterChange.PreviousAddressTypeCode
                ShipAddressId = issMasterChange.PreviousAddressId
                _PreventRecursion = False
                ValidationIssues.Remove(cstrIssueKey)
                Return False
            End If
        End If

        Return True

    End Function

#End Region


    ''' <summary>
    ''' An invalid contract refuses the change. Because AndAlso binds tighter than OrElse, a new
    ''' order takes the contract values at once, while an existing order must also pass the bill
    ''' customer, ship customer and media checks.
    ''' </summary>
    Public Overrides Function OnAdvertisingContractIdChange() As Boolean

        Dim blnRetVal As Boolean = False

        If Not IsAdvertisingContractValid() Then Return blnRetVal

        'These following steps implemented here for assurance. It's also taken care of in order manager.
        'At this stage we have either an empty (definitely, or formerly) contract Id OR a valid one
        If Me.ObjectState = BusinessObjectState.Added OrElse ObjectState <> BusinessObjectState.Added _
            AndAlso IsAdvertisingContractCustomerValid("BILLCUSTOMER") _
            AndAlso IsAdvertisingContractCustomerValid("SHIPCUSTOMER") _
            AndAlso IsAdvertisingContractMediaValid() Then

            SetAdvertisingContractValues()
            blnRetVal = True
        End If

        Return blnRetVal

    End Function

    ''' <summary>
    ''' A previously answered agency issue is cleared first, so a new agency gets its own question.
    ''' If the contract names an agency that differs from the order's agency, the contract agency is
    ''' written back and the change refused.
    ''' </summary>
    Public Overrides Function OnAdvertisingAgencyCustomerChange() As Boolean

        Dim cstrIssueKey As String
        Dim blnRetVal As Boolean = True

        cstrIssueKey = AgencyCustomerIssue.GetKey(Me)

        If ValidationIssues.Contains(cstrIssueKey) AndAlso ValidationIssues.Item(cstrIssueKey).Responded Then
            AgencyCustomerIssue.Assert(False, ValidationIssues, Me)
        End If

        If AdvertisingContractId > 0 AndAlso Not StringsEqual(AdvertisingContract.AgencyMasterCustomerId, "") AndAlso _
            (Not StringsEqual(AdvertisingAgencyMasterCustomerId, AdvertisingContract.AgencyMasterCustomerId) OrElse _
             Not AdvertisingAgencySubCustomerId = AdvertisingContract.AgencySubCustomerId) Then
            AdvertisingAgencyMasterCustomerId = AdvertisingContract.AgencyMasterCustomerId
            AdvertisingAgencySubCustomerId = AdvertisingContract.AgencySubCustomerId
            ValidationIssues.Add(New InvalidCustomerForContractIssue(Me, OrderCustomer.AgencyCustomer))
            blnRetVal = False
        End If

        ' When the chosen agency has no advertising agency customer record, the user is asked. Yes
        ' sets _CreateAdvertisingAgencyCustomer and keeps the agency; No clears the agency and
        ' refuses the change. Either answer retires the issue, and while it is unanswered its
        ' severity is set to None.
        If blnRetVal AndAlso AdvertisingAgencyCustomer.AdvertisingAgencyCustomer Is Nothing Then
            AgencyCustomerIssue.Assert(True, ValidationIssues, Me)

            If ValidationIssues.Contains(cstrIssueKey) AndAlso ValidationIssues.Item(cstrIssueKey).Responded Then

                If ValidationIssues.Item(cstrIssueKey).Response.StandardResponseValue = StandardResponseEnum.Yes Then
                    blnRetVal = True
                    _CreateAdvertisingAgencyCustomer = True
                Else
                    AdvertisingAgencyMasterCustomerId = ""
                    AdvertisingAgencySubCustomerId = 0
                    blnRetVal = False
                End If

                AgencyCustomerIssue.Assert(False, ValidationIssues, Me)

            Else
                ValidationIssues.Item(cstrIssueKey).Severity = IssueSeverityEnum.None
            End If

        End If

        Return blnRetVal

    End Function

    ''' <summary>
    ''' With neither a rate structure nor a ship customer nothing can be worked out, so
    ''' _PreventRecursion is cleared and the change refused. A contract rate structure overrides a
    ''' different one and returns True without recomputing lines here. Otherwise lines are
    ''' recomputed, and a failed recompute refuses the change.
    ''' </summary>
    Public Overrides Function OnRateStructureChange() As Boolean
        If RateStructureString.Length = 0 AndAlso ShipMasterCustomerId.Length = 0 Then  'No rate structure can be calculated
            _PreventRecursion = False
            Return False
        End If
        If AdvertisingContractId > 0 AndAlso Not StringsEqual(AdvertisingContract.RateStructureString, "") AndAlso Not StringsEqual(AdvertisingContract.RateStructureString, RateStructureString) Then
            RateStructure.Code = AdvertisingContract.RateStructureString
            Return True
        End If

        If Details.Count > 0 AndAlso Not RecomputeOrderLines("RateStructure", RateStructure, 0) Then
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' An existing order whose currency was blanked gets its preserved currency back and is
    ''' refused. Returning to the preserved currency is accepted at once. A printed invoice or a
    ''' received payment blocks the change with the matching issue; otherwise both issues are
    ''' cleared.
    ''' </summary>
    Public Overrides Function OnCurrencyChange() As Boolean

        Dim blnRetVal As Boolean = True

        If Me.SourceRow.RowState = DataRowState.Modified AndAlso CurrencyCodeString.Length = 0 Then
            CurrencyCode.Code = CStr(_PreservedOrderMaster.GetValue("CurrencyCode", 0))
            blnRetVal = False
        End If

        If blnRetVal Then
            If Not _PreservedOrderMaster Is Nothing AndAlso StringsEqual(CStr(_PreservedOrderMaster.GetValue("CurrencyCode", 0)), CurrencyCodeString) Then
                Return True
            End If

            If IsInvoicePrinted() Then
                CurrencyChangeAfterInvoicePrintedIssue.Assert(True, Me)
                blnRetVal = False
            ElseIf IsPaymentReceived Then
                CurrencyChangeAfterReceiptIssue.Assert(True, Me)
                blnRetVal = False
            Else
                CurrencyChangeAfterInvoicePrintedIssue.Assert(False, Me)
                CurrencyChangeAfterReceiptIssue.Assert(False, Me)
            End If

            ' _CurrencyChanged is set even when a check above has already refused the change.
            _CurrencyChanged = True

            ' A locked order currency refuses the change and reports the preserved code; otherwise
            ' the issue is cleared with the current code.
            If blnRetVal AndAlso IsOrderCurrencyLocked Then
                OrderCurrencyAlreadyLockedIssue.Assert(True, Me, CStr(_PreservedOrderMaster.GetValue("CurrencyCode", 0)))
                blnRetVal = False
            Else
                OrderCurrencyAlreadyLockedIssue.Assert(False, Me, CurrencyCodeString)
            End If

            ' Only an accepted change recalculates the exchange rate and alternate amounts before
            ' recomputing lines, and a failed recompute turns the result to False.
            If blnRetVal Then

                SetExchangeRate()
                SetAlternateAmounts()

                If Details.Count > 0 AndAlso Not RecomputeOrderLines("CurrencyCode", CurrencyCode, 0) Then blnRetVal = False

            End If
        End If

        Return blnRetVal

    End Function

End Class

End Namespace
