' Loads order-level financial analysis entries for one organization unit, and lets a caller filter
' them again by balance sign and invoice status without another query. The query overload of Fill
' builds two SQL statements. One sums unapplied transaction amounts. The other groups order,
' line-summary and bill-to customer data by order, subsystem and invoice, and its rows for the
' same order are merged into one entry kept in a private original list, while grand totals build
' up over every returned row. The balance overload of Fill then copies matching entries from that
' original list into this bindable list and builds subtotals, so the query overload must run
' first; both lists hold the same entry objects.
Option Explicit On 

Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core

Imports System.Data
Imports System.Web

Imports CALNENIX.Exceptions
Imports CALNENIX.Common.Functions
Imports CALNENIX.Common.Utilities


Namespace AccountingInfo

    ''' <summary>
    ''' Bindable list of analysis entries, used in two roles: the instance a caller binds to shows
    ''' the currently filtered entries, and a second private instance of the same class keeps every
    ''' entry from the last query.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ToolboxItem(False), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Bindable(True)> _
    Public Class OrderTransactionAnalysisList
        Inherits System.ComponentModel.BindingList(Of IOrderTransactionAnalysis)
        Implements IOrderTransactionAnalysisList

#Region "Private Variables"

        ''' <summary>
        ''' Subtotals cover only the entries that the balance overload of Fill copied into this
        ''' list, and that overload zeroes them at the start of each call.
        ''' </summary>
        Private _SubTotalBilledAmount As Decimal
        Private _SubTotalPaidAmount As Decimal
        Private _SubTotalAdjustment As Decimal
        Private _SubTotalWriteoff As Decimal
        Private _SubTotalRefundAmount As Decimal
        Private _SubTotalScheduledAmount As Decimal
        Private _SubTotalBalanceAmount As Decimal
        Private _SubTotalUnappliedAmount As Decimal
        Private _SubTotalNetBalanceAmount As Decimal

        ''' <summary>
        ''' Totals cover every row the last query returned, before any order-number, subsystem or
        ''' balance filtering. The query overload zeroes all of them except the unapplied total
        ''' before it reads rows.
        ''' </summary>
        Private _TotalBilledAmount As Decimal
        Private _TotalPaidAmount As Decimal
        Private _TotalAdjustment As Decimal
        Private _TotalWriteoff As Decimal
        Private _TotalRefundAmount As Decimal
        Private _TotalScheduledAmount As Decimal
        Private _TotalBalanceAmount As Decimal
        Private _TotalUnappliedAmount As Decimal
        Private _TotalNetBalanceAmount As Decimal

        ''' <summary>
        ''' Start of the default date window. It is written only when the query overload works out
        ''' its own from-date from the organization unit's month setting.
        ''' </summary>
        Private _SelectFromDate As Date
        ''' <summary>
        ''' Every entry built by the last query. The query overload creates it on first use with the
        ''' same organization ids, and the balance overload filters from it.
        ''' </summary>
        Private _OrigOrderTransactionList As OrderTransactionAnalysisList
        ''' <summary>
        ''' Organization and unit ids used to filter both queries and to build the private original
        ''' list.
        ''' </summary>
        Private _BusinessContext As BusinessContext


#End Region

#Region "Methods"

        ''' <summary>
        ''' Raise the ListChanged event.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(ByVal e As System.ComponentModel.ListChangedEventArgs)
            ' Raise the ListChanged event.
            MyBase.OnListChanged(e)
        End Sub

        ' An analysis row holds no resources of its own, so the rows are only cleared.
        Public Sub Dispose()
            Me.Clear()
        End Sub

        Public ReadOnly Property Item(ByVal Index As Integer) As IOrderTransactionAnalysis Implements IOrderTransactionAnalysisList.Item
            Get
                ' Valid indexes run from 0 to Count - 1; any other index throws CalnenixException.
                If Index >= 0 AndAlso Index < Me.Count Then
                    Return Me.Items.Item(Index)
                Else
                    Throw New Exceptions.CalnenixException(CStr("Invalid Index Specified." & ""))
                End If
            End Get
        End Property

        ''' <summary>
        ''' Reset also serves as IDisposable.Dispose, so disposing through the interface clears the
        ''' rows just as Reset does. BindingList.Clear raises a ListChanged reset, so bound controls
        ''' refresh.
        ''' </summary>
        Public Sub Reset() Implements IOrderTransactionAnalysisList.Reset, IDisposable.Dispose
            Me.Clear()
        End Sub


#Region "Interface Implementation"

        ''' <summary>
        ''' Points the new entry's Container at this list. When FillInformation then adds the entry
        ''' to the original list, Add points Container at that list instead.
        ''' </summary>
        Public Function CreateNew() As IOrderTransactionAnalysis Implements IOrderTransactionAnalysisList.CreateNew
            Dim vlo As OrderTransactionAnalysis
            vlo = New OrderTransactionAnalysis()
            vlo.Container = Me
            Return vlo
        End Function

        ''' <summary>
        ''' Container is set before the base Add, so ListChanged handlers already see the entry
        ''' attached. The return value is the new entry's index, for example 0 on an empty list.
        ''' </summary>
        Public Function Add(ByVal Item As IOrderTransactionAnalysis) As Integer Implements IOrderTransactionAnalysisList.Add
            Item.Container = Me
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Filters again entries already loaded by the query overload, with no database access.
        ''' </summary>
        Public Sub Fill(ByVal CreditBalance As Boolean, ByVal DebitBalance As Boolean, ByVal ZeroBalance As Boolean, ByVal InvoicedOnly As Boolean) Implements IOrderTransactionAnalysisList.Fill
            FillBalance(CreditBalance, DebitBalance, ZeroBalance, InvoicedOnly)
        End Sub

        ''' <summary>
        ''' Runs the database queries and rebuilds the original list and the grand totals. The
        ''' visible list is left empty until the balance overload is called.
        ''' </summary>
        Public Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String, ByVal ContractId As String) Implements IOrderTransactionAnalysisList.Fill
            FillInformation(MasterCustomerId, SubCustomerId, FillBy, FromDate, ToDate, Subsystem, OrderNo, ContractId)
        End Sub

#End Region

        ''' <summary>
        ''' An entry is kept when any enabled flag matches it, checked in the order credit, debit,
        ''' zero, invoiced. For example, with only CreditBalance and InvoicedOnly set, a balance of
        ''' -5 is shown, a balance of 10 with an invoice number is shown, and a balance of 10
        ''' without one is skipped.
        ''' </summary>
        Private Sub FillBalance(ByVal CreditBalance As Boolean, ByVal DebitBalance As Boolean, ByVal ZeroBalance As Boolean, ByVal InvoicedOnly As Boolean)
            Dim vlo As IOrderTransactionAnalysis

            ' Clearing first means each call shows only the current filter's result. The entries
            ' themselves stay in the original list.
            Me.Reset()
            Me.SubTotalBilledAmount = 0
            Me.SubTotalPaidAmount = 0
            Me.SubTotalAdjustment = 0
            Me.SubTotalWriteoff = 0
            Me.SubTotalRefundAmount = 0
            Me.SubTotalScheduledAmount = 0
            Me.SubTotalBalanceAmount = 0
            Me.SubTotalUnappliedAmount = 0
            Me.SubTotalNetBalanceAmount = 0

            ' Precondition: the query overload must have run, because it creates
            ' _OrigOrderTransactionList, and For Each over Nothing throws.
            For Each vlo In _OrigOrderTransactionList

                ' Check if we need to should or not based on balance amount.
                If CreditBalance AndAlso vlo.BaseBalanceAmount < 0 Then
                    'Do nothing here. We want to show it since creditbalance = true and balance amount < 0
                ElseIf DebitBalance AndAlso vlo.BaseBalanceAmount > 0 Then
                    'Do nothing here. We want to show it since debitbalance = true and balance amount > 0
                ElseIf ZeroBalance AndAlso vlo.BaseBalanceAmount = 0 Then
                    'Do nothing here. We want to show it since zerobalance = true and balance amount = 0
                ElseIf InvoicedOnly AndAlso vlo.InvoiceNumber IsNot Nothing Then
                    ' Here we want to show it since invoiced only = true and the balance amount is more than or less than 0 (Since
                    ' it is first level and it will only be divided into 2 columns)
                Else
                    ' In all the other cases, we do not want to show it hence Continue
                    Continue For
                End If

                ' Add points the shared entry's Container back at this list, away from the
                ' original list.
                Me.Add(vlo)
                Me.SubTotalBilledAmount += vlo.BaseBilledAmount
                Me.SubTotalPaidAmount += vlo.BasePaidAmount
                Me.SubTotalAdjustment += vlo.BaseAdjustment
                Me.SubTotalWriteoff += vlo.BaseWriteoff
                Me.SubTotalRefundAmount += vlo.BaseRefundAmount
                Me.SubTotalScheduledAmount += vlo.BaseScheduledAmount
                Me.SubTotalBalanceAmount += vlo.BaseBalanceAmount
                ' Net subtotal is balance plus scheduled. For example, balances summing to 100 and
                ' scheduled amounts summing to -30 give 70. The property getter works this out
                ' again on every read anyway.
                Me.SubTotalNetBalanceAmount = (Me.SubTotalBalanceAmount + Me.SubTotalScheduledAmount)

            Next

        End Sub

        ''' <summary>
        ''' Data moves in two steps: the totals query sets TotalUnappliedAmount, then the main
        ''' query's rows feed the grand totals and the entries of the original list. String
        ''' arguments are compared with "", so callers pass "" rather than Nothing to skip a filter.
        ''' </summary>
        Private Sub FillInformation(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal FillBy As String, ByVal FromDate As String, ByVal ToDate As String, ByVal Subsystem As String, ByVal OrderNo As String, ByVal ContractId As String)
            Dim vlo As OrderTransactionAnalysis = Nothing
            Dim vlds As DataSet = Nothing
            Dim vlsb As New System.Text.StringBuilder
            Dim vlsbTotal As New System.Text.StringBuilder
            Dim vlRequest As CALNENIX.DataAccess.SimpleRequest = Nothing
            Dim vlPrevOrderNo As String = Nothing
            ' A Decimal set to Nothing is zero, so the loop below writes zero to the unapplied
            ' total when the totals query returned NULL.
            Dim vlUnappliedAmt As Decimal = Nothing

            ' Entries from the query are kept here so FillBalance can refilter them without
            ' another database read. The list is created only once and is cleared below before
            ' new rows are added.
            If _OrigOrderTransactionList Is Nothing Then
                _OrigOrderTransactionList = New OrderTransactionAnalysisList(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId)
            End If

            'Get the total unapplied amounts as that should not be depend

            vlsbTotal.Append("select sum(base_amount) as base_unappliedamt, sum(actual_amount) as actual_unappliedamt from far_txn where order_no like '0%' ")

            vlsb.Length = 0
            ' Main query: it joins order master, the bill-to customer for its label, the per-line
            ' financial summary view and order detail, summing base and actual amounts per group.
            vlsb.Append(" select distinct om.order_no, om.order_date,  om.order_status_code, om.currency_code as order_currency_code, ")
            vlsb.Append(" om.batch, om.po_number, om.bill_master_customer_id, om.bill_sub_customer_id, od.subsystem, c.label_name as bill_label_name,od.invoice_no,om.adv_contract_id,")
            vlsb.Append(" sum(fts.base_balance_amount) as base_balance_amount, sum(fts.base_billed_amount) as base_billed_amount, ")
            vlsb.Append(" sum(base_paid_amount) as base_paid_amount, sum(base_scheduled_amount) as base_scheduled_amount, ")
            vlsb.Append(" sum(base_refund_amount) as base_refund_amount, sum(base_adjustment_amount) as base_adjustment, sum(base_writeoff_amount) base_writeoff, ")
            vlsb.Append(" sum(base_transfer_amount) as base_transfer_amount, ")
            vlsb.Append(" sum(fts.actual_balance_amount) as actual_balance_amount, sum(fts.actual_billed_amount) as actual_billed_amount, ")
            vlsb.Append(" sum(actual_paid_amount) as actual_paid_amount, sum(actual_scheduled_amount) as actual_scheduled_amount, ")
            vlsb.Append(" sum(actual_refund_amount) as actual_refund_amount, sum(actual_adjustment_amount + actual_writeoff_amount) as actual_adjustment, ")
            vlsb.Append(" sum(actual_transfer_amount) as actual_transfer_amount, ")

            vlsb.Append(" max(om.adddate) as adddate, max(om.addoper) as addoper, max(om.moddate) as moddate, max(om.modoper) as modoper  ")
            vlsb.Append(" from order_master om, customer c, far_txn_summary_vw fts, order_detail od")
            ' "1=1" lets every following filter start with " and ", whichever of them are added.
            vlsb.Append(" where  1=1 ")
            ' With no master customer id, neither query is limited by customer. FillBy is compared
            ' in lower case, so "Bill" and "BILL" behave like "bill". Any other value adds no
            ' customer filter, and FillBy must not be Nothing when an id is given.
            If MasterCustomerId IsNot Nothing AndAlso Not StringsEqual(MasterCustomerId, "") Then
                If FillBy.ToLower = "bill" Then
                    vlsb.Append(" and om.bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsb.Append(" and om.bill_sub_customer_id = " & SubCustomerId.ToString)
                    vlsbTotal.Append(" and bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsbTotal.Append(" and bill_sub_customer_id = " & SubCustomerId.ToString)

                ElseIf FillBy.ToLower = "ship" Then
                    vlsb.Append(" and od.ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsb.Append(" and od.ship_sub_customer_id = " & SubCustomerId.ToString)

                    vlsbTotal.Append(" and ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsbTotal.Append(" and ship_sub_customer_id = " & SubCustomerId.ToString)

                ElseIf FillBy.ToLower = "both" Then
                    ' The extra outer parentheses keep the ship-or-bill alternative from binding
                    ' with the surrounding AND conditions.
                    vlsb.Append(" and (( od.ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsb.Append(" and od.ship_sub_customer_id = " & SubCustomerId.ToString & ")")

                    vlsb.Append(" or (om.bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsb.Append(" and om.bill_sub_customer_id = " & SubCustomerId.ToString & "))")

                    vlsbTotal.Append(" and (( ship_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsbTotal.Append(" and ship_sub_customer_id = " & SubCustomerId.ToString & ")")

                    vlsbTotal.Append(" or (bill_master_customer_id = " & QuoteString(MasterCustomerId))
                    vlsbTotal.Append(" and bill_sub_customer_id = " & SubCustomerId.ToString & "))")

                End If
            End If

            ' Both queries are limited to this list's organization and unit, whatever other
            ' filters apply.
            vlsb.Append(" and om.org_id = " & QuoteString(Me.BusinessContext.OrgId))
            vlsb.Append(" and om.org_unit_id = " & QuoteString(Me.BusinessContext.OrgUnitId))
            vlsbTotal.Append(" and org_id = " & QuoteString(Me.BusinessContext.OrgId))
            vlsbTotal.Append(" and org_unit_id = " & QuoteString(Me.BusinessContext.OrgUnitId))

            ' A from-date filter is applied only when no order number is given, so a single-order
            ' lookup is limited only by ToDate and ContractId.
            If OrderNo = "" Then
                If FromDate = "" Then ' As only transaction of this month will be referred
                    FromDate = [Global].App.ServerDateTime.Date.ToShortDateString
                    ' With a positive month setting, the window starts that many months before the
                    ' server date; for example, 3 gives three months back. Otherwise FromDate
                    ' stays the server date itself, and SelectFromDate is not written.
                    Dim defaulters As Integer = CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.BusinessContext.OrgId, Me.BusinessContext.OrgUnitId).DefaultFinancialAnalysis
                    If (defaulters > 0) Then
                        FromDate = CDate(FromDate).AddMonths(-defaulters).ToShortDateString
                        Me.SelectFromDate = CDate(FromDate)
                    End If
                End If
                vlsb.Append(" and om.order_date >= " & QuoteString(InvariantDateFormat(FromDate)))
                vlsbTotal.Append(" and txn_date >= " & QuoteString(InvariantDateFormat(FromDate)))
            End If

            ' ToDate is an inclusive upper bound on order_date in the main query and on txn_date
            ' in the totals query.
            If ToDate <> "" Then
                vlsb.Append(" and om.order_date <= " & QuoteString(InvariantDateFormat(ToDate)))
                vlsbTotal.Append(" and txn_date <= " & QuoteString(InvariantDateFormat(ToDate)))
            End If

            ' The contract filter limits only the main query; the unapplied sum ignores it.
            If ContractId <> "" Then
                vlsb.Append(" and om.adv_contract_id = " & QuoteString(ContractId))
            End If

            ' Join conditions appended after the filters. Order master joins order detail and the
            ' summary view by order and line, and the customer table by bill-to ids.
            vlsb.Append(" and om.order_no = od.order_no")
            vlsb.Append(" and c.master_customer_id = om.bill_master_customer_id")
            vlsb.Append(" and c.sub_customer_id = om.bill_sub_customer_id ")
            vlsb.Append(" and fts.order_no = om.order_no ")
            vlsb.Append(" and fts.order_line_no = od.order_line_no ")

            ' Grouping includes subsystem, invoice number and contract, so one order can come back
            ' as several rows. The ordering keeps those rows next to each other for the merge
            ' below.
            vlsb.Append(" group by om.order_no, om.order_date,om.order_status_code, om.currency_code,  om.batch, om.po_number, ")
            vlsb.Append(" om.bill_master_customer_id, om.bill_sub_customer_id, od.subsystem, c.label_name, od.invoice_no ,om.adv_contract_id ")
            vlsb.Append(" order by om.order_date desc, om.order_no ")

            ' The totals query runs first, because the row loop writes its result into
            ' TotalUnappliedAmount.
            vlRequest = New CALNENIX.DataAccess.SimpleRequest("ordertransactions", vlsbTotal.ToString, Nothing)

            vlds = ReturnDataTableQuery(vlRequest)

            ' SUM over no matching rows yields NULL, so the first column is checked before the
            ' cast. When it is NULL, the property keeps its earlier value unless the main query
            ' later returns rows.
            If vlds IsNot Nothing AndAlso (vlds.Tables.Count > 0 AndAlso vlds.Tables(0).Rows.Count > 0 AndAlso vlds.Tables(0).Rows(0).Item(0) IsNot DBNull.Value) Then
                vlUnappliedAmt = CType(vlds.Tables(0).Rows(0).Item("base_unappliedamt"), Decimal)

                TotalUnappliedAmount = vlUnappliedAmt

            End If

            ' Cleared so the second request and result cannot be mixed up with the first.
            vlRequest = Nothing
            vlds = Nothing

            vlRequest = New CALNENIX.DataAccess.SimpleRequest("ordertransactions", vlsb.ToString, Nothing)
            vlds = ReturnDataTableQuery(vlRequest)
            ' The visible list is cleared here, but rows go only into _OrigOrderTransactionList,
            ' so this list stays empty until the balance-filter Fill overload copies entries into
            ' it. Both lists and the totals are cleared first, so a query with no rows leaves them
            ' empty; rows are read only when the first row's first column, order_no, compares
            ' greater than zero.
            Me.Reset()
            _OrigOrderTransactionList.Reset()
            TotalBilledAmount = 0
            TotalPaidAmount = 0
            TotalAdjustment = 0
            TotalWriteoff = 0
            TotalRefundAmount = 0
            TotalScheduledAmount = 0
            TotalBalanceAmount = 0
            TotalNetBalanceAmount = 0
            If vlds IsNot Nothing AndAlso (vlds.Tables.Count > 0 AndAlso vlds.Tables(0).Rows.Count > 0 AndAlso vlds.Tables(0).Rows(0).Item(0) > 0) Then

                Dim i As Integer
                For i = 0 To vlds.Tables(0).Rows.Count - 1
                    With vlds.Tables(0).Rows(i)

                        ' Totals cover every returned row before the order number and subsystem
                        ' filters, so they can exceed the sum of the listed entries. They are
                        ' reset before the rows are read.
                        TotalBilledAmount += .Item("base_billed_amount")
                        ' Paid total includes transfers and scheduled amounts. For example, paid
                        ' 50, transfer 10 and scheduled 5 add 65.
                        TotalPaidAmount += .Item("base_paid_amount") + .Item("base_transfer_amount") + .Item("base_scheduled_amount")
                        TotalAdjustment += .Item("base_adjustment")
                        TotalWriteoff += .Item("base_writeoff")
                        TotalRefundAmount += .Item("base_refund_amount")
                        TotalScheduledAmount += .Item("base_scheduled_amount")
                        TotalBalanceAmount += .Item("base_balance_amount")
                        ' Set on every row to the same value, so it holds the unapplied sum
                        ' whenever any row was read.
                        TotalUnappliedAmount = vlUnappliedAmt
                        TotalNetBalanceAmount = TotalBalanceAmount + TotalScheduledAmount

                        ' Given an order number, only rows of that order become entries, though
                        ' every row has already been counted in the grand totals above.
                        If OrderNo = "" OrElse (OrderNo <> "" AndAlso OrderNo = .Item("order_no")) Then

                            ' Merging needs rows of the same order to arrive one after another,
                            ' because only the previous order number is remembered. The query
                            ' sorts by order_date and then order_no, so rows of one order stay together.
                            If vlPrevOrderNo = .Item("order_no") AndAlso vlo IsNot Nothing AndAlso vlo.OrderNumber = .Item("order_no") Then
                                ' If subsystem is mentioned then amount balances should correspond to the subsystem

                                If Subsystem = "" OrElse (Subsystem <> "" AndAlso Subsystem.ToUpper = (.Item("subsystem").ToString.ToUpper)) Then
                                    ' If Order_Mast row section doesnot contain subsystem of lower level then the balance counters have to be mapped to the order_det list section
                                    vlo.BaseBalanceAmount += .Item("base_balance_amount")
                                    ' Merging adds base amounts and the actual balance and billed
                                    ' amounts. Header fields, the other actual amounts, the
                                    ' invoice number and the contract stay as the first accepted
                                    ' row of the order set them, so a merged entry shows one
                                    ' invoice.
                                    vlo.BaseBilledAmount += .Item("base_billed_amount")
                                    vlo.BasePaidAmount += .Item("base_paid_amount") + .Item("base_transfer_amount") + .Item("base_scheduled_amount")
                                    vlo.BaseScheduledAmount += .Item("base_scheduled_amount")
                                    vlo.BaseRefundAmount += .Item("base_refund_amount")
                                    vlo.BaseAdjustment += .Item("base_adjustment")
                                    vlo.BaseWriteoff += .Item("base_writeoff")
                                    vlo.BaseTransferAmount += .Item("base_transfer_amount")
                                    vlo.ActualBalanceAmount += .Item("actual_balance_amount")
                                    vlo.ActualBilledAmount += .Item("actual_billed_amount")
                                    ' Skips creating an entry and updating vlPrevOrderNo, which
                                    ' already holds this order number.
                                    GoTo EndLoop
                                End If
                            End If

                            ' Also reached for a later row of an order whose earlier rows failed
                            ' the subsystem match. For example, order A with rows MTG then SUB and
                            ' Subsystem "SUB": the MTG row is skipped but sets vlPrevOrderNo to A;
                            ' the SUB row then finds vlo not belonging to A and creates A's entry
                            ' here.
                            If Subsystem = "" OrElse (Subsystem <> "" AndAlso Subsystem.ToUpper = (.Item("subsystem").ToString.ToUpper)) Then

                                ' The entry is added to the original list only; the visible list
                                ' is filled by the balance overload.
                                vlo = CType(Me.CreateNew, OrderTransactionAnalysis)
                                _OrigOrderTransactionList.Add(vlo)

                                vlo.OrderNumber = CStr(.Item("order_no"))
                                vlo.OrderDate = CDate(.Item("order_date"))
                                vlo.OrderStatusCodeString = CStr(.Item("order_status_code"))
                                vlo.OrderCurrencyCode = CStr(.Item("order_currency_code"))

                                vlo.BillMasterCustomerId = CStr(.Item("bill_master_customer_id"))
                                vlo.BillSubCustomerId = CInt(.Item("bill_sub_customer_id"))
                                vlo.BillLabelName = CStr(.Item("bill_label_name"))

                                ' DBNull.ToString gives "", so a NULL batch becomes "" rather than
                                ' reaching CStr, which throws on DBNull.
                                If .Item("batch").ToString.Length = 0 Then
                                    vlo.Batch = ""
                                Else
                                    vlo.Batch = CStr(.Item("batch"))
                                End If

                                If .Item("po_number").ToString.Length = 0 Then
                                    vlo.PONumber = ""
                                Else
                                    vlo.PONumber = CStr(.Item("po_number"))
                                End If

                                vlo.BaseBalanceAmount = CDec(.Item("base_balance_amount"))
                                vlo.BaseBilledAmount = CDec(.Item("base_billed_amount"))
                                ' Paid amount folds in transfers and scheduled amounts, matching
                                ' TotalPaidAmount, while scheduled and transfer are still kept on
                                ' their own below.
                                vlo.BasePaidAmount = CDec(.Item("base_paid_amount") + .Item("base_transfer_amount") + .Item("base_scheduled_amount"))

                                vlo.BaseScheduledAmount = CDec(.Item("base_scheduled_amount"))
                                vlo.BaseRefundAmount = CDec(.Item("base_refund_amount"))
                                vlo.BaseAdjustment = CDec(.Item("base_adjustment"))
                                vlo.BaseWriteoff = CDec(.Item("base_writeoff"))
                                vlo.BaseTransferAmount = CDec(.Item("base_transfer_amount"))

                                vlo.ActualBalanceAmount += .Item("actual_balance_amount")
                                vlo.ActualBilledAmount += .Item("actual_billed_amount")

                                ' InvoiceNumber is assigned only for a non-NULL invoice_no, which
                                ' the InvoicedOnly filter in FillBalance relies on.
                                If Not IsDBNull(.Item("invoice_no")) Then
                                    vlo.InvoiceNumber = CStr(.Item("invoice_no"))
                                End If

                                If Not IsDBNull(.Item("adv_contract_id")) Then
                                    ' Contract id is read as a Long and left unset when NULL.
                                    vlo.ContractId = CLng(.Item("adv_contract_id"))
                                End If
                            End If
                            ' Recorded even when the subsystem did not match, so later rows of the
                            ' same order are recognized as such.
                            vlPrevOrderNo = CStr(.Item("order_no"))
                        End If

EndLoop:
                    End With
                Next

            End If

        End Sub

#Region "Retreive Data"

        ''' <summary>
        ''' Sends the request to the application's GetData and unpacks the result into a DataSet.
        ''' Any failure from GetData or Unpack reaches the caller, and the Finally clears the
        ''' RequestSet either way.
        ''' </summary>
        Private Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SimpleRequest) As DataSet
            Dim vlRequest As CALNENIX.DataAccess.RequestSet = Nothing
            Dim vlBuilder As CALNENIX.Interfaces.IResultSet = Nothing

            Dim ds As DataSet = Nothing
            Try
                vlRequest = New CALNENIX.DataAccess.RequestSet
                vlBuilder = [Global].App.GetData(CType(pSelectRequest, CALNENIX.Interfaces.IRequest))
                ds = vlBuilder.Unpack
            Catch ex As Exception
                ' Rethrown unchanged to the caller; FillInformation does not catch it, so a failed
                ' query leaves the lists and totals as they stood.
                Throw ex
            Finally
                If vlRequest IsNot Nothing Then vlRequest.Clear() : vlRequest = Nothing
            End Try
            Return ds
        End Function

#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Holds the date window start chosen by the query overload, or its earlier value when that
        ''' overload did not choose one.
        ''' </summary>
        Public Property SelectFromDate() As Date Implements IOrderTransactionAnalysisList.SelectFromDate
            Get
                Return _SelectFromDate
            End Get
            Set(ByVal Value As Date)
                _SelectFromDate = Value
            End Set
        End Property

        Public Property SubTotalBilledAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalBilledAmount
            Get
                Return _SubTotalBilledAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalBilledAmount = Value
            End Set
        End Property

        Public Property SubTotalPaidAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalPaidAmount
            Get
                Return _SubTotalPaidAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalPaidAmount = Value
            End Set
        End Property

        Public Property SubTotalAdjustment() As Decimal Implements IOrderTransactionAnalysisList.SubTotalAdjustment
            Get
                Return _SubTotalAdjustment
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalAdjustment = Value
            End Set
        End Property

        Public Property SubTotalWriteoff() As Decimal Implements IOrderTransactionAnalysisList.SubTotalWriteoff
            Get
                Return _SubTotalWriteoff
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalWriteoff = Value
            End Set
        End Property

        Public Property SubTotalRefundAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalRefundAmount
            Get
                Return _SubTotalRefundAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalRefundAmount = Value
            End Set
        End Property

        Public Property SubTotalScheduledAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalScheduledAmount
            Get
                Return _SubTotalScheduledAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalScheduledAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Scheduled subtotal with its sign flipped for display. For example, -30 is shown as 30.
        ''' </summary>
        Public ReadOnly Property SubTotalScheduledAmountDisplay() As Decimal Implements IOrderTransactionAnalysisList.SubTotalScheduledAmountDisplay
            Get
                Return _SubTotalScheduledAmount * -1
            End Get
        End Property

        Public Property SubTotalBalanceAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalBalanceAmount
            Get
                Return _SubTotalBalanceAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalBalanceAmount = Value
            End Set
        End Property

        Public Property SubTotalUnappliedAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalUnappliedAmount
            Get
                Return _SubTotalUnappliedAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalUnappliedAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' The getter works the net value out again from balance plus scheduled, so any value given
        ''' to the setter is replaced on the next read.
        ''' </summary>
        Public Property SubTotalNetBalanceAmount() As Decimal Implements IOrderTransactionAnalysisList.SubTotalNetBalanceAmount
            Get
                _SubTotalNetBalanceAmount = SubTotalBalanceAmount + SubTotalScheduledAmount
                Return _SubTotalNetBalanceAmount
            End Get
            Set(ByVal Value As Decimal)
                _SubTotalNetBalanceAmount = Value
            End Set
        End Property

        Public Property TotalBilledAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalBilledAmount
            Get
                Return _TotalBilledAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalBilledAmount = Value
            End Set
        End Property

        Public Property TotalPaidAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalPaidAmount
            Get
                Return _TotalPaidAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalPaidAmount = Value
            End Set
        End Property

        Public Property TotalAdjustment() As Decimal Implements IOrderTransactionAnalysisList.TotalAdjustment
            Get
                Return _TotalAdjustment
            End Get
            Set(ByVal Value As Decimal)
                _TotalAdjustment = Value
            End Set
        End Property

        Public Property TotalWriteoff() As Decimal Implements IOrderTransactionAnalysisList.TotalWriteoff
            Get
                Return _TotalWriteoff
            End Get
            Set(ByVal Value As Decimal)
                _TotalWriteoff = Value
            End Set
        End Property

        Public Property TotalRefundAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalRefundAmount
            Get
                Return _TotalRefundAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalRefundAmount = Value
            End Set
        End Property

        Public Property TotalScheduledAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalScheduledAmount
            Get
                Return _TotalScheduledAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalScheduledAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Scheduled grand total with its sign flipped for display, as in the subtotal version.
        ''' </summary>
        Public ReadOnly Property TotalScheduledAmountDisplay() As Decimal Implements IOrderTransactionAnalysisList.TotalScheduledAmountDisplay
            Get
                Return _TotalScheduledAmount * -1
            End Get
        End Property

        Public Property TotalBalanceAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalBalanceAmount
            Get
                Return _TotalBalanceAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalBalanceAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Comes from the separate far_txn sum, not from the main query's rows, and ignores the
        ''' contract and order-number filters.
        ''' </summary>
        Public Property TotalUnappliedAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalUnappliedAmount
            Get
                Return _TotalUnappliedAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalUnappliedAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' As with the net subtotal, every read sets the stored value to balance plus scheduled,
        ''' overriding the setter.
        ''' </summary>
        Public Property TotalNetBalanceAmount() As Decimal Implements IOrderTransactionAnalysisList.TotalNetBalanceAmount
            Get
                _TotalNetBalanceAmount = TotalBalanceAmount + TotalScheduledAmount
                Return _TotalNetBalanceAmount
            End Get
            Set(ByVal Value As Decimal)
                _TotalNetBalanceAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' Both queries and the private original list use these ids, so a list is bound to one
        ''' organization unit for its lifetime.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Read-only, so the organization unit cannot change after construction.
        ''' </summary>
        Public ReadOnly Property BusinessContext() As BusinessContext Implements IOrderTransactionAnalysisList.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property


#End Region

    End Class
End Namespace
