' Assigns invoice numbers, invoice dates and due dates to an order's eligible lines, and holds the
' helper checks the order uses for payment schedules, line presence, customer credit limits and
' saved card or bank details. GenerateInvoiceNoAndDueDate draws one number from the application's
' number service on the first eligible line and gives that same number to every eligible line in
' the pass. For each line it briefly lifts both the schema-level and the object-level read-only
' locks on the invoice fields, writes them, then locks them again.
' SetLineStatusProformaInCreditLimit feeds a running line total into
' IsCustomerCreditValidForOrderLine and moves active lines to status "P" once the limit is passed.
' Failures are reported through the shared ValidationIssues collection: issues are added on
' failure and removed again on success.
Imports System.ComponentModel

Imports Milerel.DataServices.Common

Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Shared.DepositService
Imports CALNENIX.Shared.CreditCardService
Imports CALNENIX.Shared.VoidNextCodeService
Imports CALNENIX.Shared.ProductAssociatesService
Imports CALNENIX.Shared.DeliveryTypeService
Imports CALNENIX.Shared.OrderRoleService
Imports CALNENIX.Shared.SessionInfoService
Imports CALNENIX.Shared.OrderDropdownService
Imports CALNENIX.Shared.StoreAddressValidationService

Imports CALNENIX.Common

Imports CALNENIX.Enumerations

Namespace OrderInfo

    Partial Public Class OrderMaster
        Inherits CALNENIX.API.Generated.OrderInfo.OrderMaster

#Region "Methods"

        ''' <summary>
        ''' Generate invoice number for order and can assign the due date.
        ''' </summary>
        ''' <returns>True if inv # generated successfully and validation rules are passed.</returns>
        Public Overloads Overrides Function GenerateInvoiceNoAndDueDate() As Boolean
            Dim dInvoiceDays As Short, iContactInvoiceDays As Integer, oPaymentSchedules As List(Of IOrderPaymentSchedule)

            Dim oCreditInfoList As ICustomerCreditInfoList = Nothing
            Dim oOrderDetail As IOrderDetail = Nothing
            Dim oApplicationCode As IApplicationCode = Nothing
            Dim lNextInvNumber As Long
            Dim sCreditTermName As String = String.Empty, sDefaultCreditTermsString As String = String.Empty
            Dim sValidationKey As String = String.Empty, sCreditTermsInvalid As String = String.Empty
            Dim oValidationIssue As CreditTermsInvalidIssue
            Dim bPreserveDataFlag As Boolean
            Dim bIsModified As Boolean 'used for new pmt sched code

            bIsModified = False 'used for new pmt sched code

            ' Despite its name, this holds the organization's default credit terms code, which is
            ' used both as a fallback term and as the source of the default invoice days.
            sCreditTermsInvalid = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(OrganizationId).DefaultCreditTermsString

            If sCreditTermsInvalid.Length > 0 Then
                ' Option1 of the default credit terms code gives the default number of invoice
                ' days; if the code is not found, iContactInvoiceDays stays 0, so default-term
                ' lines get a due date equal to the invoice date.
                oApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDIT_TERMS", sCreditTermsInvalid)
                If Not oApplicationCode Is Nothing Then iContactInvoiceDays = CType(oApplicationCode.Option1, Integer)
            End If

            For iLoopCount = 0 To Details.Count - 1
                oOrderDetail = Details(iLoopCount)
                'Skip if line is in a state that cannot generate an invoice number             
                If Not (oOrderDetail.SourceRow.RowState = Data.DataRowState.Added OrElse oOrderDetail.SourceRow.RowState = Data.DataRowState.Modified) Then Continue For

                ' A line goes on only in one of three cases, and each parenthesised group is the
                ' negation of one case: an active ("A") line outside INV and ECD with no invoice
                ' number; an INV line with fulfill status P or S and no invoice number; or an
                ' active ECD line with fulfill status A, no invoice number and a product type
                ' other than "P".
                If (Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "A") = False OrElse
                    Utilities.StringsEqual(oOrderDetail.Subsystem, "INV") OrElse Utilities.StringsEqual(oOrderDetail.Subsystem, "ECD") OrElse
                    oOrderDetail.InvoiceNumber.Length <> 0) AndAlso
                    (Utilities.StringInArr(oOrderDetail.FulfillStatusCodeString, "P", "S") = False OrElse Utilities.StringsEqual(oOrderDetail.Subsystem, "INV") = False OrElse oOrderDetail.InvoiceNumber.Length <> 0) _
                    AndAlso (Utilities.StringsEqual(oOrderDetail.Subsystem, "ECD") = False OrElse Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "A") = False _
                        OrElse Utilities.StringsEqual(oOrderDetail.FulfillStatusCodeString, "A") = False OrElse oOrderDetail.InvoiceNumber.Length <> 0 _
                        OrElse Utilities.StringsEqual(oOrderDetail.ProductTypeCodeString, "P") = True) Then
                    Continue For
                End If

                ' ADV lines also need their fulfill status to have moved from N to A in this edit,
                ' or approval from CanGenerateInvoiceForAdvertisngOrder; otherwise they are
                ' skipped.
                If Utilities.StringsEqual(oOrderDetail.Subsystem, "ADV") Then
                    If (Utilities.StringsEqual(Details(iLoopCount).FulfillStatusCodeString, "A") AndAlso Utilities.StringsEqual(CStr(Details(iLoopCount).GetOriginalPropertyValue("FulfillStatusCode")), "N")) OrElse CanGenerateInvoiceForAdvertisngOrder(Details(iLoopCount)) Then
                    Else
                        Continue For
                    End If
                End If

                ' Runs only for the first eligible line. The invoice number drawn here is reused
                ' for all later lines, and the validation key comes from this line.
                If Not bPreserveDataFlag Then
                    sValidationKey = CreditTermsInvalidIssue.GetKey(Details(iLoopCount))
                    lNextInvNumber = [Global].App.NextNumber("ORDER_DETAIL", "INVOICE_NO")
                    bPreserveDataFlag = True
                    ' On this first pass sDefaultCreditTermsString is still empty, so the
                    ' organization default is checked; without one, the order fails before any
                    ' line is written, with the issue marked as having no default term.
                    If sDefaultCreditTermsString Is Nothing OrElse sDefaultCreditTermsString.Length = 0 Then
                        If sCreditTermsInvalid.Length = 0 Then
                            If Not ValidationIssues.Contains(sValidationKey) Then _
                                ValidationIssues.Add(New CreditTermsInvalidIssue(Details(iLoopCount)))
                            ' Indexing by key fetches the issue whether it was just added or
                            ' already present, so the flag is set on the stored instance.
                            DirectCast(ValidationIssues(sValidationKey), CreditTermsInvalidIssue).IsDefaultCreditTermDefined = False
                            Return False
                        Else
                            sDefaultCreditTermsString = sCreditTermsInvalid
                        End If
                    End If
                End If

                ' The customer's term comes from the first credit info record only; if there is
                ' none, or its code is blank, the organization default is used.
                oCreditInfoList = BillToCustomer.CreditInfoList
                sCreditTermName = ""

                If oCreditInfoList.Count > 0 AndAlso oCreditInfoList(0).CreditTermsCodeString.Length <> 0 Then
                    sCreditTermName = oCreditInfoList(0).CreditTermsCodeString
                End If

                If sCreditTermName.Length = 0 Then sCreditTermName = sCreditTermsInvalid

                ' For a non-default term, the invoice days come from that code's Option1. A
                ' missing code leaves dInvoiceDays as it was: 0 on the first eligible line, or the
                ' previous line's value after that. Zero days fails the order with a
                ' period-not-defined issue.
                If sCreditTermName <> sDefaultCreditTermsString Then
                    oApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("CUS", "CREDIT_TERMS", sCreditTermName)
                    If Not oApplicationCode Is Nothing Then dInvoiceDays = CType(oApplicationCode.Option1, Short)
                    If dInvoiceDays = 0 Then
                        oValidationIssue = New CreditTermsInvalidIssue(Me)
                        oValidationIssue.CreditTermName = sCreditTermName
                        oValidationIssue.IsCreditTermPeriodDefined = False
                        ValidationIssues.Add(oValidationIssue)
                        Return False
                    End If
                Else
                    ' A term equal to the default uses the default days read before the loop.
                    dInvoiceDays = CShort(iContactInvoiceDays)
                End If

                ' The four invoice fields are locked both in the schema (OnUpdate) and on the
                ' object, so both locks must be lifted before writing; they are set again after
                ' the writes.
                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoicePostedFlag").IsReadOnly.OnUpdate = False
                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoiceNumber").IsReadOnly.OnUpdate = False
                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoiceDate").IsReadOnly.OnUpdate = False
                CType(oOrderDetail.Schema, IPropertyInfoList)("DueDate").IsReadOnly.OnUpdate = False

                oOrderDetail.[ReadOnly]("InvoicePostedFlag") = False
                oOrderDetail.[ReadOnly]("InvoiceNumber") = False
                oOrderDetail.[ReadOnly]("InvoiceDate") = False
                oOrderDetail.[ReadOnly]("DueDate") = False

                oOrderDetail.InvoiceNumber = CType(lNextInvNumber, String)
                ' Zero-pads to ten characters, e.g. 12345 becomes "0000012345"; a longer number is
                ' left as it is.
                oOrderDetail.InvoiceNumber = oOrderDetail.InvoiceNumber.PadLeft(10, "0"c)

                'explicitly assign fulfill status code to 'A' if it is Advertising order subsystem.
                If Utilities.StringsEqual(oOrderDetail.Subsystem, "ADV") AndAlso Utilities.StringsEqual(oOrderDetail.FulfillStatusCodeString, "N") Then
                    ' PreventRecursion is raised only around the fulfill status change and then
                    ' put back to its earlier value, not simply reset to False.
                    bIsModified = oOrderDetail.PreventRecursion 'used for new pmt sched code
                    oOrderDetail.PreventRecursion = True
                    oOrderDetail.FulfillStatusCode.Code = "A"
                    Me.IsDataPreserved = False
                    oOrderDetail.PreventRecursion = bIsModified
                End If

                ' The posted flag is set for INV lines with fulfill status P or S, for active MTG
                ' lines, and for every line of any other subsystem; MTG lines that are not active
                ' and INV lines in other fulfill states stay unposted.
                If (Utilities.StringsEqual(oOrderDetail.Subsystem, "INV") AndAlso (oOrderDetail.FulfillStatusCodeString = "P" OrElse oOrderDetail.FulfillStatusCodeString = "S")) OrElse
                    (Utilities.StringsEqual(oOrderDetail.Subsystem, "MTG") AndAlso oOrderDetail.LineStatusCodeString = "A") OrElse
                    Not (Utilities.StringsEqual(oOrderDetail.Subsystem, "MTG") OrElse Utilities.StringsEqual(oOrderDetail.Subsystem, "INV")) Then
                    oOrderDetail.InvoicePostedFlag = True
                    Me.IsDataPreserved = False
                End If

                ' When a financial batch exists for the organization and unit, the invoice date is
                ' the batch date; otherwise it is the date part of the server time.
                If [Global].FinancialBatches.Exists(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId) Then
                    'The Invoice date is set before the batch is posted.  Consequently we need to compare the batch date which is equivalent
                    'to the invoice date.
                    oOrderDetail.InvoiceDate = [Global].FinancialBatches(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).BatchDate

                Else
                    oOrderDetail.InvoiceDate = [Global].App.ServerDateTime.Date
                End If

                PaymentSchedules.IsFilled = False 'used for new pmt sched code
                ' When both the order and this line have payment schedules, the due date is the
                ' earliest DueDate among the line's schedules that carry its line number;
                ' otherwise it is derived from the credit term days.
                If PaymentSchedules.Count > 0 AndAlso oOrderDetail.PaymentSchedules.Count > 0 Then 'used for new pmt sched code
                    oPaymentSchedules = (From x As IOrderPaymentSchedule In oOrderDetail.PaymentSchedules
                                         Where x.OrderLineNumber = oOrderDetail.OrderLineNumber
                                         Select x
                                         Order By x.DueDate).ToList 'used for new pmt sched code

                    If Not oPaymentSchedules Is Nothing AndAlso oPaymentSchedules.Count > 0 Then
                        oOrderDetail.DueDate = oPaymentSchedules(0).DueDate
                    End If
                Else
                    If oOrderDetail.BaseTotalAmount > 0 Then
                        ' E.g. invoice date 10 March with 30 days gives 9 April; the round trip
                        ' through a short-date string drops any time part. A zero or negative
                        ' total leaves the due date unchanged.
                        oOrderDetail.DueDate = CType(Format(DateAdd("d", dInvoiceDays, oOrderDetail.InvoiceDate), "short date"), DateTime)
                    End If
                End If 'used for new pmt sched code

                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoicePostedFlag").IsReadOnly.OnUpdate = True
                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoiceNumber").IsReadOnly.OnUpdate = True
                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoiceDate").IsReadOnly.OnUpdate = True
                CType(oOrderDetail.Schema, IPropertyInfoList)("DueDate").IsReadOnly.OnUpdate = True

                oOrderDetail.[ReadOnly]("InvoiceNumber") = True
                oOrderDetail.[ReadOnly]("InvoiceDate") = True
                oOrderDetail.[ReadOnly]("DueDate") = True
                oOrderDetail.[ReadOnly]("InvoicePostedFlag") = True

                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoiceNumber").IsReadOnly.OnUpdate = True
                CType(oOrderDetail.Schema, IPropertyInfoList)("InvoiceDate").IsReadOnly.OnUpdate = True
                CType(oOrderDetail.Schema, IPropertyInfoList)("DueDate").IsReadOnly.OnUpdate = True

                'Renewal Date this order for active member orders
                If Not oOrderDetail.SourceRow.RowState <> Data.DataRowState.Modified AndAlso _
                        Utilities.StringInArr(oOrderDetail.Subsystem, "MBR", "SUB") AndAlso _
                        Utilities.StringsEqual(oOrderDetail.LineStatusCodeString, "A") AndAlso _
                        oOrderDetail.OriginalOrderNumber <> "" AndAlso _
                        oOrderDetail.SourceRow("LINE_STATUS_CODE", Data.DataRowVersion.Original) = "P" Then
                    CType(oOrderDetail.Schema, IPropertyInfoList)("RenewalDateThisOrder").IsReadOnly.OnUpdate = False
                    oOrderDetail.[ReadOnly]("RenewalDateThisOrder") = False
                    oOrderDetail.RenewalDateThisOrder = oOrderDetail.InvoiceDate
                    _AddRenewalDateRequest = True 'setting this variable to true if renewal date this order is set for active member orders
                    CType(oOrderDetail.Schema, IPropertyInfoList)("RenewalDateThisOrder").IsReadOnly.OnUpdate = True
                    oOrderDetail.[ReadOnly]("RenewalDateThisOrder") = True
                End If

            Next

            ' After a successful pass, the credit terms issue keyed by the first eligible line is
            ' cleared so a stale failure does not remain.
            If ValidationIssues.Contains(sValidationKey) Then ValidationIssues.Remove(sValidationKey)

            Return True
        End Function

        ''' <summary>
        ''' Sums percentage, due amount and actual due amount over the schedules and gives any
        ''' unnumbered schedule a new number. It then corrects rounding gaps by adding the
        ''' remainders to one schedule, so the totals reach 100 percent, BaseTotalAmount and
        ''' ScheduleAmount.
        ''' </summary>
        Private Function IsPaymentScheduleValid(ByVal oPaymentSchedules As IOrderPaymentSchedules, ByVal ScheduleAmount As Decimal, ByVal BaseTotalAmount As Decimal) As Boolean
            Dim IsManualSchedule As Boolean
            Dim dTotalSchedPctAmt As Decimal
            Dim dTotalSchedItemsAmt As Decimal
            Dim dTotalActualDueAmount As Decimal
            Dim oOrderDetail As IOrderDetail = Nothing
            Dim oPendingOrderPaymentSchedule As IOrderPaymentSchedule = Nothing
            Dim bIsPaymentScheduleValid As Boolean = False

            For Each oPaymentSchedule As IOrderPaymentSchedule In oPaymentSchedules
                If oPaymentSchedule.OrderPaymentScheduleNumber = 0 Then
                    oPaymentSchedule.OrderPaymentScheduleNumber = [Global].NextNumber("ORDER_PAYMENT_SCHEDULE", "ORDER_PAYMENT_SCHEDULE_NO")
                End If

                dTotalSchedPctAmt += oPaymentSchedule.PercentageDue
                dTotalSchedItemsAmt += oPaymentSchedule.DueAmount
                dTotalActualDueAmount += oPaymentSchedule.ActualDueAmount

                If Utilities.StringsEqual(oPaymentSchedule.PaymentStatusCodeString, "PENDING") Then
                    ' Keeps the PENDING schedule with the latest due date, since a later date
                    ' replaces the one held.
                    If oPendingOrderPaymentSchedule Is Nothing OrElse oPendingOrderPaymentSchedule.DueDate < oPaymentSchedule.DueDate Then
                        oPendingOrderPaymentSchedule = oPaymentSchedule
                    End If
                End If
            Next

            ' Fails early only when both the percentage is off 100 and the unrounded actual total
            ' differs from ScheduleAmount.
            If dTotalSchedPctAmt <> 100 AndAlso ScheduleAmount <> dTotalActualDueAmount Then Return False
            If oPaymentSchedules.Count > 0 Then
                oOrderDetail = CType(Details.FindObject("OrderLineNumber", oPaymentSchedules(0).OrderLineNumber), IOrderDetail)
                ' The schedule counts as manual when the line matching the first schedule's line
                ' number has pay frequency MANUAL; that case skips the later amount check.
                IsManualSchedule = oOrderDetail IsNot Nothing AndAlso Utilities.StringsEqual(oOrderDetail.PayFrequencyCodeString, "MANUAL")
            End If

            ' E.g. with BaseTotalAmount 300 and schedules of 100, 100 and 90 at 33 percent each,
            ' the latest pending schedule gets +10 due and +1 percent, making the totals 300 and
            ' 100.
            If dTotalSchedPctAmt <> 100 OrElse Currency.Round(ScheduleAmount, CurrencyCodeString) <> Currency.Round(dTotalActualDueAmount, CurrencyCodeString) Then

                If oPendingOrderPaymentSchedule IsNot Nothing Then

                    ' IsAutoChange is raised only while the three adjustments are written and is
                    ' lowered right after.
                    oPendingOrderPaymentSchedule.IsAutoChange = True
                    oPendingOrderPaymentSchedule.DueAmount += BaseTotalAmount - dTotalSchedItemsAmt
                    ' The running totals are brought up to their targets as well, so the checks
                    ' below see the adjusted values.
                    dTotalSchedItemsAmt += BaseTotalAmount - dTotalSchedItemsAmt 'used for new pmt sched code.
                    oPendingOrderPaymentSchedule.ActualDueAmount += ScheduleAmount - dTotalActualDueAmount
                    dTotalActualDueAmount += ScheduleAmount - dTotalActualDueAmount 'used for new pmt sched code.
                    oPendingOrderPaymentSchedule.PercentageDue += 100 - dTotalSchedPctAmt
                    dTotalSchedPctAmt += (100 - dTotalSchedPctAmt)
                    oPendingOrderPaymentSchedule.IsAutoChange = False
                    bIsPaymentScheduleValid = True
                End If

            End If

            ' For a schedule that is not manual, the rounded actual due total must still equal
            ' ScheduleAmount, so a mismatch with no pending schedule to absorb it fails here.
            If Not IsManualSchedule AndAlso Currency.Round(dTotalActualDueAmount, CurrencyCodeString) <> Currency.Round(ScheduleAmount, CurrencyCodeString) Then
                Return False
            End If

            'Adjust last payment schedule if total of scheduled items amount is not equal to sum of order line items.
            If bIsPaymentScheduleValid = False Then
                If Currency.Round(dTotalSchedItemsAmt, CurrencyCodeString) <> Currency.Round(BaseTotalAmount, CurrencyCodeString) OrElse dTotalSchedPctAmt <> 100 Then
                    oPendingOrderPaymentSchedule = oPaymentSchedules(oPaymentSchedules.Count - 1)
                    oPendingOrderPaymentSchedule.IsAutoChange = True
                    oPendingOrderPaymentSchedule.DueAmount += BaseTotalAmount - dTotalSchedItemsAmt
                    oPendingOrderPaymentSchedule.ActualDueAmount += ScheduleAmount - dTotalActualDueAmount
                    oPendingOrderPaymentSchedule.PercentageDue += 100 - dTotalSchedPctAmt
                    oPendingOrderPaymentSchedule.IsAutoChange = False
                End If
            End If

            Return True
        End Function

        Private Function ValidateLinesExistForOrder() As Boolean
            Dim bHasLines As Boolean = False
            Dim sValidationKey As String = OrderLinesNotEnteredIssue.GetKey(Me)
            ' Precedence binds AndAlso first: the order has no lines when Details is empty or
            ' holds a single line whose line number is 0.
            If Details.Count = 0 OrElse Details.Count = 1 AndAlso Details(0).OrderLineNumber = 0 Then
                ' The issue is added once per key and removed again once lines exist, so repeated
                ' calls do not stack duplicates.
                If Not ValidationIssues.Contains(sValidationKey) Then
                    ValidationIssues.Add(New OrderLinesNotEnteredIssue(Me))
                End If
            Else
                If ValidationIssues.Contains(sValidationKey) Then _
                    ValidationIssues.Remove(sValidationKey)
                bHasLines = True
            End If

            Return bHasLines
        End Function

        Public Function IsCustomerCreditValidForOrderLine(ByVal TotalTxnAmount As Double) As Boolean
            ' A bill-to customer with no credit info records has no limit to check.
            If BillToCustomer.CreditInfoList.Count = 0 Then
                Return True
            End If

            'This condition applies during cancel of proposed authorization of orders 
            If Me.ObjectState = BusinessObjectState.Existing OrElse Me.ObjectState = BusinessObjectState.Edit Then
                ' An existing or edited order with a zero balance always passes.
                If OrderBalance = 0 Then Return True
            End If

            Dim dOrderBalance As Decimal
            Dim dCreditLimit As Decimal

            Dim oCreditInfo As ICustomerCreditInfo = CreditInfo

            ' The limit is checked only when the order's CreditInfo exists and its limit is above
            ' zero; otherwise the line passes.
            If oCreditInfo IsNot Nothing AndAlso oCreditInfo.CreditLimit > 0 Then
                ' Compares the customer's active order balance plus the given amount against the
                ' limit, both divided by the same Xrate; e.g. 800 + 300 = 1100 exceeds a limit of
                ' 1000, so the result is False.
                dOrderBalance = CType(BillToCustomer.ActiveOrderBalance + TotalTxnAmount, Decimal)
                dOrderBalance = dOrderBalance / Xrate
                dCreditLimit = oCreditInfo.CreditLimit
                dCreditLimit = dCreditLimit / Xrate

                If dOrderBalance > dCreditLimit Then
                    Return False
                End If
            End If

            Return True
        End Function

        Private Sub SetLineStatusProformaInCreditLimit()
            Dim dOrderBalance As Decimal = 0
            Dim dEffectiveLineAmount As Decimal

            ' Accumulates each line's effective amount and tests the running total, so a line is
            ' judged with all earlier lines counted; e.g. with a limit of 1000 and lines of 600,
            ' 300 and 200, the third line fails at 1100.
            For iDetailLoop As Integer = 0 To ((CType(Me.Details, IBusinessObjectCollection)).Count - 1)
                Dim oDetail As CALNENIX.API.OrderInfo.IOrderDetail = Me.Details(iDetailLoop)

                dEffectiveLineAmount = GetEffectiveLineAmountForCreditLimit(Me.Details(iDetailLoop))

                dOrderBalance = dOrderBalance + dEffectiveLineAmount

                If IsCustomerCreditValidForOrderLine(dOrderBalance) = False Then
                    If Utilities.StringsEqual(oDetail.LineStatusCodeString, "A") Then

                        ' Only new lines, or lines whose status was changed in this edit, are
                        ' moved to "P"; an unchanged active line keeps its status but still counts
                        ' toward the running total.
                        If oDetail.IsNewObjectFlag OrElse oDetail.IsPropertyValueChanged("LineStatusCode") Then
                            oDetail.LineStatusCode.Code = "P"
                        End If

                    End If
                End If
                oDetail = Nothing
            Next
        End Sub

        Private Function AddCCInfoToOrderLine(ByVal OrderDetail As IOrderDetail) As Boolean
            Dim sCreditCardString As String

            ' The saved card comes back as a "|"-separated string; the first field is parsed as
            ' the card's numeric id and the second is passed along with it to load the card of
            ' record.
            sCreditCardString = BillToCustomer.GetSavedCreditCardStringForChooser(False)
            If String.IsNullOrEmpty(sCreditCardString) = False Then
                Dim aryStrings() As String = sCreditCardString.Split("|".ToCharArray)
                If OrderDetail.CCInfo Is Nothing Then
                    ' A missing CCInfo child is created through the binding list's AddNew, so that
                    ' OrderDetail.CCInfo can be read on the next line.
                    CType(CType(OrderDetail, IBusinessObject).Children("CCInfo"), System.ComponentModel.IBindingList).AddNew()
                End If

                OrderDetail.CCInfo.RetrieveCreditCardOfRecord(CType(aryStrings(0), Long), aryStrings(1), Nothing)
                Return True
            End If
            ' Returns False when the customer has no saved card, leaving the line's card details
            ' untouched.
            Return False
        End Function

        Private Function AddEFTInfoToOrderLine(ByVal OrderDetail As IOrderDetail) As Boolean
            Dim oCustomerEftInfo As CALNENIX.API.CustomerInfo.ICustomerEftInfo = Nothing

            For Each item As CALNENIX.API.CustomerInfo.ICustomerEftInfo In BillToCustomer.CustomerEFTInfo
                ' Takes the first EFT record with no end date, or with one on or after the line's
                ' order date; later matches are ignored.
                If item.EndDate = Nothing Or item.EndDate >= OrderDetail.OrderDate Then
                    oCustomerEftInfo = item
                    Exit For
                End If
            Next

            If Not oCustomerEftInfo Is Nothing Then
                If OrderDetail.EftInfo Is Nothing Then
                    ' Like the card case, a missing EftInfo child is created through AddNew before
                    ' its fields are copied.
                    CType(CType(OrderDetail, IBusinessObject).Children("EftInfo"), System.ComponentModel.IBindingList).AddNew()
                End If

                OrderDetail.EftInfo.RoutingNumber = oCustomerEftInfo.RoutingNumber
                OrderDetail.EftInfo.BankAccountNumber = oCustomerEftInfo.BankAccountNumber
                OrderDetail.EftInfo.PrenoteDate = oCustomerEftInfo.PrenoteDate
                OrderDetail.EftInfo.CustomerEftInfoId = oCustomerEftInfo.CustomerEftInfoId
                OrderDetail.EftInfo.BankName = oCustomerEftInfo.BankName
                OrderDetail.EftInfo.AccountTypeCodeString = oCustomerEftInfo.AccountTypeCodeString
                OrderDetail.EftInfo.BeginDate = oCustomerEftInfo.BeginDate
                OrderDetail.EftInfo.EndDate = oCustomerEftInfo.EndDate
                ' A PENDING prenote sets the required flag to True; any other status leaves the
                ' flag as it was rather than clearing it.
                If oCustomerEftInfo.PrenoteStatusCodeString = "PENDING" Then
                    OrderDetail.EftInfo.PrenoteRequiredFlag = True
                End If
                Return True
            End If
            ' Returns False when no EFT record is current for the order date, leaving the line's
            ' bank details untouched.
            Return False
        End Function

#End Region

    End Class

End Namespace
