' Lets a user rebalance the posted amounts of one invoiced order line, either across its revenue
' accounts or against its receivable, and post the result as one new AR transaction. Fill loads
' the order and line once, queries summed base amounts per GL account into two cached sub-lists,
' and copies the rows for the chosen option into this bindable list. SaveFarTXNAdjustment then
' validates the rows and builds the transaction header. It adds a JE detail for each edited row,
' plus an AR offset for receivable adjustments, and InterCompanyTransfers appends paired
' DUETO/DUEFROM details for accounts outside the sales company before saving. Each failure adds an
' issue to the order master's validation issues and returns False, so Fill must run before saving,
' removing rows or reading the balance properties.
Imports System.ComponentModel
Imports System.Text
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.Base.OrderInfo
Imports CALNENIX.API.FinancialBatchInfo
Imports CALNENIX.API.FinancialLedgerInfo
Imports CALNENIX.DataAccess
Imports CALNENIX.Enumerations
Imports CALNENIX.Enumerations.OrderInfo
Imports CALNENIX.Exceptions
Imports CALNENIX.Common
Imports CALNENIX.Interfaces
Namespace AccountingInfo
    ''' <summary>
    ''' One row per GL account for the order line being adjusted; as a BindingList it raises
    ''' ListChanged so a bound grid can refresh, and the totals below are summed from the rows on
    ''' each read.
    ''' </summary>
    <Serializable()>
    <Bindable(True)>
    <ListBindable(True)>
    Public Class OrderAdvancedAdjustments
        Inherits BindingList(Of IOrderAdvancedAdjustmentInfo)
        Implements IDisposable, IOrderAdvancedAdjustmentInfoList
        ''' <summary>
        ''' Backing fields for the totals; each getter overwrites its field with a fresh sum on
        ''' every read, so a value stored here does not persist.
        ''' </summary>
        Private _TotalCurrentBalance As Decimal = 0
        Private _TotalAdjustment As Decimal = 0
        Private _TotalNewBalance As Decimal = 0
        Private _BaseBalanceAmount As Decimal = 0
        Private _ResultingBalance As Decimal = 0
        ''' <summary>
        ''' Holds the option text passed to Fill; validation, the transaction type code, the AR
        ''' offset detail and ResultingBalance all compare it against the exact literals
        ''' "AdjustRevenue" and "AdjustReceivable".
        ''' </summary>
        Private _AdjustmentOption As String
        ''' <summary>
        ''' Replaced as a whole by the Comments setter; an empty value blocks saving.
        ''' </summary>
        Private _Comments As New System.Text.StringBuilder
        ''' <summary>
        ''' Revenue and receivable rows, each built once per instance by Fill, so switching options
        ''' reuses the queried row objects, including any edits made to them through this list.
        ''' </summary>
        Private _RevenueAdvancedAdjustments As OrderAdvancedAdjustments
        Private _receivableAdvancedAdjustments As OrderAdvancedAdjustments
        ''' <summary>
        ''' The order line and its order collection, loaded by the first Fill call; most members
        ''' dereference them and fail if Fill has not run.
        ''' </summary>
        Private _OrderDetailToAdjust As IOrderDetail
        Private _OrderMasters As IOrderMasters
        Private _BusinessContext As BusinessContext
        ''' <summary>
        ''' The organization and unit given here scope every collection taken from [Global] and the
        ''' sub-lists created in Fill.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub
        Public ReadOnly Property BusinessContext As BusinessContext Implements IOrderAdvancedAdjustmentInfoList.BusinessContext
            Get
                Return _BusinessContext
            End Get
        End Property
        ''' <summary>
        ''' Lets items or callers raise a ListChanged notification through this list; Fill uses it
        ''' to signal a refresh once rows are loaded.
        ''' </summary>
        Public Sub RaiseListChangedEvenet(e As ListChangedEventArgs) Implements IOrderAdvancedAdjustmentInfoList.RaiseListChangedEvenet
            OnListChanged(e)
        End Sub
        ''' <summary>
        ''' Cleans this object up when it is no longer needed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            ' An adjustment holds no resources of its own, so the items are only cleared.
            Me.Clear()
        End Sub ' Dispose

        ''' <summary>
        ''' Creates a new item to add to the collection.
        ''' </summary>
        Public Function CreateNew() As IOrderAdvancedAdjustmentInfo Implements IOrderAdvancedAdjustmentInfoList.CreateNew
            ' The item knows its container but is not yet in the list; a caller must still pass it
            ' to Add.
            Dim NewItem As New OrderAdvancedAdjustment With {.Container = Me}

            Return NewItem
        End Function
        ''' <summary>
        ''' Adds a new item to the collection.
        ''' </summary>
        ''' <returns>The index of the new item added to the collection.</returns>
        Public Function Add(OrderAdvancedAdjustment As IOrderAdvancedAdjustmentInfo) As Integer Implements IOrderAdvancedAdjustmentInfoList.Add
            ' Container is reassigned to this list, so rows that Fill copies in from a cached
            ' sub-list point to this list afterwards.
            OrderAdvancedAdjustment.Container = Me
            MyBase.Add(OrderAdvancedAdjustment)

            ' return the index position of the newly added item
            Return MyBase.Count - 1
        End Function

        ''' <summary>
        ''' Creates a new item and adds it to the collection.
        ''' </summary>
        ''' <returns>The index of the new item added to the collection.</returns>
        Public Function AddNew() As Integer Implements IOrderAdvancedAdjustmentInfoList.AddNew
            ' The Added state lets Remove delete this row and makes CreateTXNDistribution post it.
            Dim NewItem As New OrderAdvancedAdjustment With {.ObjectState = BusinessObjectState.Added}
            Return Add(NewItem)
        End Function

        Public Sub Remove(indexToRemove As Integer) Implements IOrderAdvancedAdjustmentInfoList.Remove
            Dim itemToRemove As IOrderAdvancedAdjustmentInfo = Nothing
            itemToRemove = Me(indexToRemove)
            ' Only rows in the Added state leave the list; for any other row a
            ' DetailsExistCannotDeleteIssue is added to the order line's validation issues and
            ' removed again by its key, and the row stays. The order line must already be set by
            ' Fill.
            If Not itemToRemove.ObjectState = BusinessObjectState.Added Then
                Dim NewIssue As New DetailsExistCannotDeleteIssue(Nothing)
                _OrderDetailToAdjust.ValidationIssues.Add(NewIssue)
                _OrderDetailToAdjust.ValidationIssues.Remove(NewIssue.Key)
            Else
                MyBase.RemoveItem(indexToRemove)
            End If
        End Sub
        Public Sub Fill(OrderNumber As String, OrderLineNumber As Integer, CurrentAdjustmentOption As String) Implements IOrderAdvancedAdjustmentInfoList.Fill
            ' Clearing first means the list holds only the rows of the option being shown, while
            ' the cached sub-lists keep the rows of both options.
            Me.Clear()
            ' The order and line are loaded only on the first call per instance; later calls keep
            ' that first order line whatever order number and line number are passed.
            If (_OrderMasters Is Nothing) Then
                _OrderMasters = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.OrderInfo, "OrderMasters"), IOrderMasters)
                _OrderMasters.Fill(OrderNumber)
                ' Order amounts are shown in base currency, the same currency as the BASE_AMOUNT
                ' sums loaded into the rows.
                _OrderMasters(0).AmountDisplayMode = CurrencyToDisplay.BaseCurrency
                _OrderDetailToAdjust = _OrderMasters(0).Details.FindObject("OrderLineNumber",
                                                            OrderLineNumber)
            End If
            ' A line with no invoice number cannot be adjusted: the issue goes on the order master
            ' and Fill returns with this list empty and neither sub-list built.
            If _OrderDetailToAdjust.InvoiceNumber.Length = 0 Then
                Dim NonInvoiceIssue As AdvancedAdjustmentsIssue = GetAdvancedAdjustmentIssue("AdvancedAdjustmentForNonInvoicedOrder")
                NonInvoiceIssue.AdvancedAdjustmentForNonInvoicedOrder = True
                _OrderMasters(0).ValidationIssues.Add(NonInvoiceIssue)
                Return
            End If
            ' Each sub-list is created and queried only once per instance; a second Fill reuses it
            ' without querying again.
            If (_receivableAdvancedAdjustments Is Nothing) Then
                _receivableAdvancedAdjustments = New OrderAdvancedAdjustments(BusinessContext.OrgId, BusinessContext.OrgUnitId)
                FillReceivableTransactions(OrderNumber, OrderLineNumber)
            End If
            If (_RevenueAdvancedAdjustments Is Nothing) Then
                _RevenueAdvancedAdjustments = New OrderAdvancedAdjustments(BusinessContext.OrgId, BusinessContext.OrgUnitId)
                FillRevenueTransactions(OrderNumber, OrderLineNumber)
            End If
            ' An option other than the two literals is still stored but leaves the list empty.
            Me.AdjustmentOption = CurrentAdjustmentOption
            If CurrentAdjustmentOption = "AdjustRevenue" Then
                For Each RevenueAdvancedAdjustment As OrderAdvancedAdjustment In _RevenueAdvancedAdjustments
                    Me.Add(RevenueAdvancedAdjustment)
                Next
            ElseIf CurrentAdjustmentOption = "AdjustReceivable" Then
                For Each ReceivableAdvancedAdjustment As OrderAdvancedAdjustment In _receivableAdvancedAdjustments
                    Me.Add(ReceivableAdvancedAdjustment)
                Next

            End If

            ' ItemChanged at index 0 is raised even when no rows were added, so bound views
            ' refresh after every Fill that passes the invoice check.
            RaiseListChangedEvenet(New System.ComponentModel.ListChangedEventArgs(System.ComponentModel.ListChangedType.ItemChanged, 0))

        End Sub
        Default Public ReadOnly Property Item(Index As Integer) As IOrderAdvancedAdjustmentInfo Implements IOrderAdvancedAdjustmentInfoList.Item
            Get
                ' The index is checked here so that a bad index raises a CalnenixException rather
                ' than a framework range error.
                If (Index >= 0 And Index < Count) Then
                    Return Items(Index)
                Else
                    Throw New CalnenixException("Invalid Index Specified.", CALNENIXExceptionSeverityLevel.Severe)
                End If
            End Get
        End Property
        ''' <summary>
        ''' Fill the receivable transactions.
        ''' </summary>
        ''' <param name="OrderNumber"></param>
        Private Sub FillReceivableTransactions(OrderNumber As String, OrderLineNumber As Integer)
            Dim ReceivableTransactions As DataSet = Nothing
            Dim sql As New System.Text.StringBuilder
            Dim TXNRequest As SimpleRequest = Nothing
            Dim TXNAdjustmentReceirable As OrderAdvancedAdjustment = Nothing
            ' One row per GL account: base amounts of the line's transaction details are summed
            ' per account and joined to the account master of the same organization for its
            ' description.
            With sql
                .Length = 0
                .Append("select ")
                .Append("Sum(T.Base_Amount) as BASE_AMOUNT, T.account, F.[Description]")
                .Append(" from FAR_TXN_DETAIL T, FGL_ACCOUNT_MASTER F")
                ' Single quotes in the order number are doubled so it stays within its string
                ' literal; the line number is an Integer and is appended as is.
                .Append(" where  T.order_no ='" & Replace(OrderNumber, "'", "''") & "'")
                .Append(" and T.order_line_no =" & OrderLineNumber)
                .Append(" and t.org_id = f.org_id ")
                .Append(" and T.account=F.account")
                .Append(" and 1=2")
                ' Receivable rows are limited to the AR function code.
                .Append(" and T.TXN_FUNCTION_CODE in ('AR')")
                .Append(" GROUP BY t.account, F.[Description] ")
            End With
            TXNRequest = New SimpleRequest("ordertransactions", sql.ToString, Nothing)
            ReceivableTransactions = ReturnDataTableQuery(TXNRequest)
            ' Each result row becomes an item with a zero adjustment and both current and new
            ' balance set to the summed base amount, so a sum of 250 gives 250, 0 and 250.
            For Index = 0 To ReceivableTransactions.Tables(0).Rows.Count - 1
                Dim ReceiableTXN As DataRow
                ReceiableTXN = ReceivableTransactions.Tables(0).Rows(Index)
                TXNAdjustmentReceirable = _receivableAdvancedAdjustments.CreateNew
                _receivableAdvancedAdjustments.Add(TXNAdjustmentReceirable)
                TXNAdjustmentReceirable.Account = ReceiableTXN.Item("Account")
                TXNAdjustmentReceirable.Adjustment = 0
                TXNAdjustmentReceirable.AccountDescription = ReceiableTXN.Item("Description")
                TXNAdjustmentReceirable.CurrentBalance = ReceiableTXN.Item("BASE_AMOUNT")
                TXNAdjustmentReceirable.NewBalance = ReceiableTXN.Item("BASE_AMOUNT")
                ' State is assigned last, after all values, so the loaded row ends as Unchanged;
                ' CreateTXNDistribution posts only Added or Modified rows.
                TXNAdjustmentReceirable.ObjectState = BusinessObjectState.Unchanged
                ' The += first reads TotalNewBalance, which sums this list's own rows (empty after
                ' Clear), so the addition does not carry into later reads; displayed totals come
                ' from the rows once Fill copies them in.
                TotalNewBalance += TXNAdjustmentReceirable.NewBalance
            Next
            TXNRequest = Nothing
            sql = Nothing
        End Sub
        ''' <summary>
        ''' Fill all revenue transactions 
        ''' </summary>
        ''' <param name="OrderNumber"></param>
        Private Sub FillRevenueTransactions(OrderNumber As String, OrderLineNumber As Integer)
            Dim RevenueTransactions As DataSet = Nothing
            Dim sql As New System.Text.StringBuilder
            Dim TXNRequest As SimpleRequest = Nothing
            Dim TXNAdjustmentRevenue As OrderAdvancedAdjustment = Nothing
            With sql
                .Append("select ")
                .Append("Sum(T.Base_Amount) as BASE_AMOUNT, T.account, F.[Description]")
                .Append(" from FAR_TXN_DETAIL T, FGL_ACCOUNT_MASTER F")
                .Append(" where  T.order_no ='" & Replace(OrderNumber, "'", "''") & "'")
                .Append(" and T.order_line_no =" & OrderLineNumber)
                .Append(" and t.org_id = f.org_id ")
                .Append(" and T.account=F.account")
                ' Revenue rows take every function code except AR, PPL, CASH, DUEFROM and DUETO,
                ' so receivable and intercompany amounts stay out of them.
                .Append(" and t.txn_function_code not in ('AR', 'PPL', 'CASH', 'DUEFROM', 'DUETO') ")
                .Append(" GROUP BY t.account, F.[Description]")
            End With
            TXNRequest = New SimpleRequest("ordertransactions", sql.ToString, Nothing)
            RevenueTransactions = ReturnDataTableQuery(TXNRequest)
            ' Same mapping as the receivable rows; the Unchanged state keeps unedited revenue rows
            ' out of the posted transaction.
            For Index = 0 To RevenueTransactions.Tables(0).Rows.Count - 1
                Dim RevenueTXN As DataRow
                RevenueTXN = RevenueTransactions.Tables(0).Rows(Index)
                TXNAdjustmentRevenue = _RevenueAdvancedAdjustments.CreateNew
                _RevenueAdvancedAdjustments.Add(TXNAdjustmentRevenue)
                TXNAdjustmentRevenue.Account = RevenueTXN.Item("Account")
                TXNAdjustmentRevenue.Adjustment = 0
                TXNAdjustmentRevenue.CurrentBalance = RevenueTXN.Item("BASE_AMOUNT")
                TXNAdjustmentRevenue.AccountDescription = RevenueTXN.Item("Description")
                TXNAdjustmentRevenue.NewBalance = RevenueTXN.Item("BASE_AMOUNT")
                TXNAdjustmentRevenue.ObjectState = BusinessObjectState.Unchanged
                TotalNewBalance += TXNAdjustmentRevenue.NewBalance
            Next
            TXNRequest = Nothing
            sql = Nothing
        End Sub
        ''' <summary>
        '''  Validates the advanced adjustment to save.
        '''  Creates the far_txn transaction
        ''' </summary>
        Public Function SaveFarTXNAdjustment() As Boolean
            ' A fresh ARTransactions collection receives the copied existing transactions and the
            ' new adjustment; nothing is written until its Save.
            Dim ARTransactions As IARTransactions = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARTransactions"), IARTransactions)
            Dim NewARTransaction As IARTransaction = Nothing
            Dim Batch As String = String.Empty
            ' Defaults to the server date with no batch; replaced below when an adjustment batch
            ' is held.
            Dim TXNDate As Date = [Global].App.ServerDateTime.Date
            Dim Issue As AdvancedAdjustmentsIssue
            Dim Index As Integer
            'validate the required fields
            If Me.Count = 0 Then
                Issue = GetAdvancedAdjustmentIssue("NoAccountEnterredIssue")
                Issue.NoAccountEnterredIssue()
                _OrderMasters(0).ValidationIssues.Add(Issue)
                Return False
            End If
            For Index = 0 To Me.Count - 1
                If String.IsNullOrEmpty(Me(Index).Account) Then
                    Issue = GetAdvancedAdjustmentIssue("RequiredFieldForAdvancedAdjustmentIssue")
                    Issue.RequiredFieldForAdvancedAdjustmentIssue("Account number")
                    _OrderMasters(0).ValidationIssues.Add(Issue)
                    Return False
                End If
                'if receivable adjustment and amount is 0
                If Me(Index).Adjustment = 0 And Me.AdjustmentOption = "AdjustReceivable" Then
                    Issue = GetAdvancedAdjustmentIssue("ZeroAmountForReceivableAccountIssue")
                    Issue.ZeroAmountForReceivableAccountIssue = True
                    _OrderMasters(0).ValidationIssues.Add(Issue)
                    Return False
                End If
                'if adjust receivable and product is FND CASH then not allowed.
                If Me.AdjustmentOption = "AdjustReceivable" AndAlso
                    Utilities.StringsEqual(_OrderDetailToAdjust.Subsystem, "FND", True) AndAlso
                    Utilities.StringsEqual(_OrderDetailToAdjust.ProductTypeCodeString, "CASH", True) Then
                    Issue = GetAdvancedAdjustmentIssue("ReceivableAdjustmentNotAllowedForFundCASHProductsIssue")
                    Issue.ReceivableAdjustmentNotAllowedForFundCASHProductsIssue = True
                    _OrderMasters(0).ValidationIssues.Add(Issue)
                    Return False
                End If
            Next
            ' Comments are checked after the rows, so an empty list reports only the no-account
            ' issue.
            If String.IsNullOrEmpty(Comments) Then
                Issue = GetAdvancedAdjustmentIssue("RequiredFieldForAdvancedAdjustmentIssue")
                Issue.RequiredFieldForAdvancedAdjustmentIssue("Comments field ")
                _OrderMasters(0).ValidationIssues.Add(Issue)
                Return False
            End If
            'If the adjustment total is not zero and the adjustment is revenue 
            'then display error message
            If Not Me.TotalAdjustment = 0 And Me.AdjustmentOption = "AdjustRevenue" Then
                Issue = GetAdvancedAdjustmentIssue("TotalAdjustmentForRevenueAccountIssue")
                Issue.TotalAdjustmentForRevenueAccountIssue = True
                _OrderMasters(0).ValidationIssues.Add(Issue)
                Return False
            End If
            ' When the financial batch held for this organization and unit has type ADJUSTMENT
            ' (compared in upper case), the transaction takes that batch's date and id.
            If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
                If [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchTypeCode.ToUpper = "ADJUSTMENT" Then
                    TXNDate = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
                    Batch = [Global].FinancialBatches(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchId
                End If
            End If

            'copy all AR and fund transactions 
            For Each TXN As IARTransaction In _OrderDetailToAdjust.OrderTransactions
                ' Only transactions with type codes "1" or "4" are copied; other transactions of
                ' the line are left out of the collection.
                If TXN.TransactionTypeCodeString = "1" Or TXN.TransactionTypeCodeString = "4" Then
                    ARTransactions.Add(TXN)
                End If
            Next
            'add the new adjustment 
            NewARTransaction = ARTransactions.AddNew
            FillAdjustmentTransaction(NewARTransaction, TXNDate, Batch)
            'create the inter company
            If Not InterCompanyTransfers(NewARTransaction) Then
                Return False
            End If
            ' A False from Save is passed through without an issue being added here.
            If Not ARTransactions.Save() Then
                Return False
            End If
            Return True
        End Function
        ''' <summary>
        ''' fill the new transaction with the adjustments
        ''' </summary>
        ''' <param name="adjustmentTXN"></param>
        Private Sub FillAdjustmentTransaction(ByRef adjustmentTXN As IARTransaction, TXNDate As Date, Batch As String)

            ' The header copies customer, product, currency and organization from the order line
            ' and the bill-to customer from the order master; a new FAR_TXN number comes from the
            ' application's NextNumber.
            With adjustmentTXN
                .ShipMasterCustomerId = _OrderDetailToAdjust.ShipMasterCustomerId
                .ShipSubCustomerId = _OrderDetailToAdjust.ShipSubCustomerId
                .BillMasterCustomerId = _OrderMasters(0).BillMasterCustomerId
                .BillSubCustomerId = _OrderMasters(0).BillSubCustomerId
                .ARTransactionNumber = [Global].App.NextNumber("FAR_TXN", "FAR_TXN_NO")
                .OrderNumber = _OrderDetailToAdjust.OrderNumber
                .OrderLineNumber = _OrderDetailToAdjust.OrderLineNumber
                .Application = "FAR003J"
                .ProductId = _OrderDetailToAdjust.ProductId
                .Subsystem = _OrderDetailToAdjust.Subsystem
                .ActualCurrencyCode = _OrderDetailToAdjust.CurrencyCode
                .Xrate = _OrderDetailToAdjust.Xrate
                .XrateDate = _OrderDetailToAdjust.XrateDate
                .OrganizationId = _OrderDetailToAdjust.OrganizationId
                .OrganizationUnitId = _OrderDetailToAdjust.OrganizationUnitId
                .GLTransactionNumber = 0
                .PostedFlag = True
                .InvoiceNumber = _OrderDetailToAdjust.InvoiceNumber
                .InvoiceDate = _OrderDetailToAdjust.InvoiceDate
                .TransactionDate = TXNDate.Date
                ' An empty batch leaves the transaction's own Batch value untouched.
                If Not String.IsNullOrEmpty(Batch) Then
                    .Batch = Batch
                End If
                ' Receivable adjustments get type code 5; every other option gets J.
                If Me.AdjustmentOption = "AdjustReceivable" Then
                    .TransactionTypeCode.Code = "5"
                Else
                    .TransactionTypeCode.Code = "J"
                End If

                ' Header amounts are the negated total, converted to transaction currency by the
                ' line's rate: a total of 100 at Xrate 1.25 gives BaseAmount -100 and ActualAmount
                ' -125. A revenue adjustment must total 0, so both come out as 0.
                .ActualAmount = -1 * Me.TotalAdjustment * _OrderDetailToAdjust.Xrate
                .BaseAmount = -1 * Me.TotalAdjustment
                .Comments = Me.Comments
                ' JE details for edited rows always come first; the AR offset detail is appended
                ' after them only for receivable adjustments.
                CreateTXNDistribution(adjustmentTXN, False)
                If Me.AdjustmentOption = "AdjustReceivable" Then
                    CreateTXNDistribution(adjustmentTXN, True)
                End If
            End With

        End Sub
        ''' <summary>
        ''' Create far txn distribution 
        ''' </summary>
        ''' <param name="adjustmentTXN"></param>
        ''' <param name="additionalRecAdjustmentDetail"></param>
        ''' <remarks>always add the original account and add the receivable account if 
        ''' adjusting receivable. This will facilitate the fnd distributions when necessary.</remarks>
        Private Function CreateTXNDistribution(ByRef adjustmentTXN As IARTransaction, additionalRecAdjustmentDetail As Boolean) As Boolean
            Dim ARTransactionDetail As IARTransactionDetail
            ' Only rows in the Added or Modified state become JE details, each carrying the row's
            ' own adjustment as its base amount.
            If additionalRecAdjustmentDetail = False Then
                'create the far txn detail
                For Index = 0 To Me.Count - 1
                    If Me(Index).ObjectState = BusinessObjectState.Added Or
                        Me(Index).ObjectState = BusinessObjectState.Modified Then
                        'create account 1 
                        ARTransactionDetail = adjustmentTXN.Details.CreateNew
                        With ARTransactionDetail
                            .Account = Me(Index).Account
                            .BaseAmount = Me(Index).Adjustment
                            .TransactionFunctionCode = "JE"

                        End With
                        ' AccumulateAmount stamps the header keys and the account's company on the
                        ' detail before it joins the transaction; a zero adjustment leaves those
                        ' fields unset.
                        AccumulateAmount(adjustmentTXN, ARTransactionDetail, Me(Index).Account, "JE", ARTransactionDetail.BaseAmount)
                        'add the account
                        adjustmentTXN.Details.Add(ARTransactionDetail)
                    End If
                Next
            Else
                ' create the account for receivable transactions
                ARTransactionDetail = adjustmentTXN.Details.CreateNew
                With ARTransactionDetail
                    ' The offset uses the line's AR account with the negated total: rows adjusted
                    ' by +30 and +20 give an AR detail of -50.
                    .Account = _OrderDetailToAdjust.ARAccount
                    .BaseAmount = -1 * TotalAdjustment
                    .TransactionFunctionCode = "AR"
                End With
                ' The sign passed here has no effect, since AccumulateAmount uses the amount only
                ' to skip zero.
                AccumulateAmount(adjustmentTXN, ARTransactionDetail, ARTransactionDetail.Account, "AR", -1 * ARTransactionDetail.BaseAmount)

                adjustmentTXN.Details.Add(ARTransactionDetail)
            End If
            ' The result reflects all details on the transaction, including any added before this
            ' call.
            If adjustmentTXN.Details.Count > 0 Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Intercompany transfers.
        ''' Order received in the Financial (company 100) for a product in the Commercial company (110).
        ''' The system should generate a DueFrom in the Revenue company.
        ''' </summary>
        Private Function InterCompanyTransfers(AdjustmentTXN As IARTransaction) As Boolean
            Dim workARTXNDetails As IARTransactionDetails
            Dim InterCompany As String = String.Empty
            Dim PriorCompany As String = String.Empty
            Dim PriorInterCompany As String = String.Empty
            Dim accumulatedDollars As Decimal = 0
            Dim issue As InvalidGLAccountSetUpIssue = Nothing
            Dim Account As String = String.Empty
            workARTXNDetails = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARTransactionDetails"), IARTransactionDetails)
            'find the company for the sales.
            If _OrderDetailToAdjust.Subsystem = "FND" AndAlso Utilities.StringsEqual(_OrderDetailToAdjust.Product.ProductTypeCodeString, "CASH") Then
                InterCompany = GetCompanyForAccount(Me(0).Account)
            Else
                InterCompany = GetCompanyForAccount(_OrderDetailToAdjust.ARAccount)
            End If
            ' An empty company ends the transfer with False; a missing account has already added
            ' its issue in GetCompanyForAccount.
            If String.IsNullOrEmpty(InterCompany) Then Return False
            ' Details whose company differs from the sales company are collected in detail order;
            ' consecutive ones of the same company are then summed and each run is passed once to
            ' DistributeIntercompany with its total, so a company appearing in two separate places
            ' is distributed twice.
            For Index = 0 To AdjustmentTXN.Details.Count - 1
                If AdjustmentTXN.Details(Index).CompanyNumber <> InterCompany Then
                    'skip all valid companies
                    workARTXNDetails.Add(AdjustmentTXN.Details(Index))
                End If
            Next
            'will drop charges and revenues for the company 
            If workARTXNDetails.Count = 0 Then Return True
            'accumulate the amounts same company as sales
            For Index = 0 To workARTXNDetails.Count - 1
                ' Worked trace with sales company A and collected details B 10, B 5, C -3: index 0
                ' stores 10 under B, index 1 adds 5 making 15, index 2 is last and its company
                ' differs, so B is distributed with 15 via detail 1 and C with -3 via detail 2. A
                ' lone detail B 7 takes the empty-PriorInterCompany branch and is distributed with
                ' 7.
                If Index = workARTXNDetails.Count - 1 Then
                    If PriorInterCompany <> workARTXNDetails(Index).CompanyNumber Then
                        If PriorInterCompany.Length = 0 Then
                            'if the first company is not the company generate trasaction for last transaction and prior transaction
                            If Not DistributeIntercompany(AdjustmentTXN, workARTXNDetails(Index),
                                 workARTXNDetails(Index).BaseAmount, InterCompany) Then Return False
                        Else
                            If Not DistributeIntercompany(AdjustmentTXN, workARTXNDetails(Index - 1),
                                 accumulatedDollars, InterCompany) Then Return False
                            'if the first company is  not the company generate trasaction for last transaction 
                            If Not DistributeIntercompany(AdjustmentTXN, workARTXNDetails(Index),
                                 workARTXNDetails(Index).BaseAmount, InterCompany) Then Return False
                        End If
                    Else
                        'add to current company and distribute
                        accumulatedDollars += workARTXNDetails(Index).BaseAmount
                        If Not DistributeIntercompany(AdjustmentTXN, workARTXNDetails(Index),
                                                 accumulatedDollars, InterCompany) Then Return False
                    End If
                Else
                    'if the companyest of revenue or charges is the same as order detail control
                    'record the interim dollars for the same order detail company until such time
                    'as there is a change in company.

                    If PriorInterCompany <> workARTXNDetails(Index).CompanyNumber Then
                        ' A company change flushes the run collected so far, using the previous
                        ' detail to name its company, before a new sum starts.
                        If PriorInterCompany.Length > 0 Then
                            If Not DistributeIntercompany(AdjustmentTXN, workARTXNDetails(Index - 1),
                                                       accumulatedDollars, InterCompany) Then Return False
                            accumulatedDollars = 0
                        End If
                    End If
                    accumulatedDollars += workARTXNDetails(Index).BaseAmount
                    PriorInterCompany = workARTXNDetails(Index).CompanyNumber
                End If
            Next
            Return True
        End Function
        ''' <summary>
        '''	Creates the due to / due from intercompany FAR transaction details.
        ''' </summary> 
        Private Function DistributeIntercompany(ByRef adjustmentTXN As IARTransaction, _
                                     newFARTXNDetail As IARTransactionDetail, txnAmount As Decimal, CompanyNumber As String) As Boolean
            Dim TRN_FUN_CODE As String = String.Empty
            Dim ExternalCompanyNumber As String = String.Empty
            Dim glIntercompanies As IGLIntercompanyAccounts
            Dim NewFarDetail As IARTransactionDetail
            Dim details As IARTransactionDetails
            ' Looks up the intercompany accounts from the sales company to the detail's company
            ' within the order's organization; if none exist an issue naming both companies is
            ' added and False returned, even when the amount is zero.
            glIntercompanies = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts"), IGLIntercompanyAccounts)
            ExternalCompanyNumber = newFARTXNDetail.CompanyNumber
            details = adjustmentTXN.Details
            glIntercompanies.Filter.Add("OrganizationId", _OrderMasters(0).OrganizationId)
            glIntercompanies.Filter.Add("CompanyNumber", CompanyNumber)
            glIntercompanies.Filter.Add("ExternalCompanyNumber", ExternalCompanyNumber)
            glIntercompanies.Fill()
            If glIntercompanies.Count = 0 Then
                Dim Issue As AdvancedAdjustmentsIssue
                Issue = GetAdvancedAdjustmentIssue("InterCompanyNonDefinedIssue")
                Issue.InterCompanyNonDefinedIssue(CompanyNumber, ExternalCompanyNumber)
                _OrderMasters(0).ValidationIssues.Add(Issue)
                Return False
            End If
            ' Once the setup exists, a zero amount needs no entries.
            If txnAmount = 0 Then Return True
            ' A negative amount posts DUETO to the pair's credit account, a positive one DUEFROM
            ' to its debit account.
            If txnAmount < 0 Then
                TRN_FUN_CODE = "DUETO"
            Else
                TRN_FUN_CODE = "DUEFROM"
            End If
            ' Create FAR Transaction for Intercompany Account
            Dim drName As String = String.Empty
            If TRN_FUN_CODE = "DUETO" Then
                drName = glIntercompanies(0).CreditAccountString
            Else
                drName = glIntercompanies(0).DebitAccountString
            End If
            NewFarDetail = details.CreateNew
            With NewFarDetail
                .Account = drName
                .TransactionFunctionCode = TRN_FUN_CODE
                .OrganizationId = _OrderMasters(0).OrganizationId
                .BaseAmount = txnAmount
            End With
            'accumulate the totals for the far detail transaction
            If AccumulateAmount(adjustmentTXN, NewFarDetail, drName, TRN_FUN_CODE, txnAmount) = False Then
                Return False
            End If
            'add the transaction detail
            details.Add(NewFarDetail)
            ' Create 2nd FAR Transaction for Intercompany Account (OFFSETING)
            If txnAmount < 0 Then
                TRN_FUN_CODE = "DUEFROM"
            Else
                TRN_FUN_CODE = "DUETO"
            End If
            glIntercompanies = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts"), IGLIntercompanyAccounts)
            glIntercompanies.Filter.Add("OrganizationId", _OrderMasters(0).OrganizationId)
            glIntercompanies.Filter.Add("CompanyNumber", ExternalCompanyNumber)
            glIntercompanies.Filter.Add("ExternalCompanyNumber", CompanyNumber)
            glIntercompanies.Fill()
            If glIntercompanies.Count = 0 Then
                Dim ReverseIssue As AdvancedAdjustmentsIssue
                ReverseIssue = GetAdvancedAdjustmentIssue("InterCompanyNonDefinedIssue")
                ReverseIssue.InterCompanyNonDefinedIssue(ExternalCompanyNumber, CompanyNumber)
                _OrderMasters(0).ValidationIssues.Add(ReverseIssue)
                Return False
            End If
            If TRN_FUN_CODE = "DUETO" Then
                drName = glIntercompanies(0).CreditAccountString
            Else
                drName = glIntercompanies(0).DebitAccountString
            End If
            NewFarDetail = details.CreateNew
            With NewFarDetail
                .Account = drName
                .TransactionFunctionCode = TRN_FUN_CODE
                .OrganizationId = _OrderMasters(0).OrganizationId
                .BaseAmount = -txnAmount
            End With
            'accumulate the totals for the far detail transaction
            If AccumulateAmount(adjustmentTXN, NewFarDetail, drName, TRN_FUN_CODE, -txnAmount) = False Then
                Return False
            End If
            'add the transaction detail
            details.Add(NewFarDetail)
            Return True
        End Function
        ''' <summary>
        ''' set the company for the amounts and resets total dollars to zero
        ''' </summary>
        Private Function AccumulateAmount(ByRef CurrentTxn As IARTransaction, ByRef CurrentTxnDetail As IARTransactionDetail,
                                          Account As String, TransactionFunction As String, Amount As Decimal) As Boolean

            'set up the transaction information
            If Amount = 0 Then Return True
            With CurrentTxnDetail
                ' Header keys tie the detail to its transaction, order and line.
                .ARTransactionNumber = CurrentTxn.ARTransactionNumber
                .OrganizationId = CurrentTxn.OrganizationId
                .OrderNumber = CurrentTxn.OrderNumber
                .OrderLineNumber = CurrentTxn.OrderLineNumber
                ' The company is looked up from the account. A failed lookup adds an issue and
                ' leaves the company as Nothing, and False is returned.
                Dim accountCompany As String = GetCompanyForAccount(Account)
                .CompanyNumber = accountCompany
                If String.IsNullOrEmpty(accountCompany) Then Return False
                ' Intercompany and consolidated GL fields are reset to an empty currency code,
                ' transaction number 0 and rate 1.
                .IntercompanyGLCurrency.Code = ""
                .IntercompanyGLTransactionNumber = 0
                .IntercompanyGLXrate = 1
                .ConsolidatedGLCurrency.Code = ""
                .ConsolidatedGLTransactionNumber = 0
                .ConsolidatedGLXrate = 1
            End With
            Return True
        End Function
        ''' <summary>
        ''' Gets the company given a parameter account.
        ''' </summary>
        ''' <param name="account"></param>
        Private Function GetCompanyForAccount(account As String) As String

            Dim company As String
            Dim accounts As IGLAccountMasters
            ' Get the account master object for the account.
            accounts = DirectCast([Global].GetCollection(BusinessContext.OrgId, BusinessContext.OrgUnitId, NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters"), IGLAccountMasters)
            ' Account masters are filled for the session organization and the given account; only
            ' the first match's company is used.
            accounts.Fill(BusinessContext.OrgId, account)
            ' A missing account adds an InvalidGLAccountSetUpIssue to the order master and returns
            ' Nothing, which every caller treats as failure.
            If accounts.Count = 0 Then
                Dim Issue = New InvalidGLAccountSetUpIssue(Nothing)
                Issue.Message = "Company Number for Account" & account
                _OrderMasters(0).ValidationIssues.Add(Issue)
                Return Nothing
            End If
            ' Return the company for the account.
            company = accounts.Item(0).CompanyNumberString
            Return company
        End Function
        ''' <summary>
        ''' Returns the dataset for the selected query.
        ''' </summary>
        ''' <param name="pSelectRequest"></param>
        Private Function ReturnDataTableQuery(pSelectRequest As SimpleRequest) As DataSet
            Dim ReturnTableSet As DataSet = Nothing
            Dim RequestSet As RequestSet = Nothing
            Dim ResultSet As IResultSet = Nothing
            ReturnTableSet = Nothing
            ' Build  a simple request set and set it to the application via GetData 
            ' Retrieve the recordset and unpack it into security table class
            RequestSet = New RequestSet
            ' The request goes through the application's GetData and the result set is unpacked
            ' into a DataSet; callers read only its first table.
            ResultSet = [Global].App.GetData(pSelectRequest)
            ReturnTableSet = ResultSet.Unpack

            If Not RequestSet Is Nothing Then
                RequestSet.Clear()
                RequestSet = Nothing
            End If
            Return ReturnTableSet
        End Function

        Public Property AdjustmentOption As String Implements IOrderAdvancedAdjustmentInfoList.AdjustmentOption
            Get
                Return _AdjustmentOption
            End Get
            Set(value As String)
                _AdjustmentOption = value
            End Set
        End Property
        Public ReadOnly Property TotalCurrentBalance As Decimal Implements IOrderAdvancedAdjustmentInfoList.TotalCurrentBalance
            Get
                ' Summed from the current rows on every read, so the value always matches the
                ' list.
                _TotalCurrentBalance = 0
                For Index = 0 To Me.Count - 1
                    _TotalCurrentBalance += Me(Index).CurrentBalance
                Next
                Return _TotalCurrentBalance
            End Get
        End Property
        Public Property TotalAdjustment As Decimal Implements IOrderAdvancedAdjustmentInfoList.TotalAdjustment
            Get
                ' Each read sums the row adjustments again, so a value given to the setter is
                ' replaced on the next read.
                _TotalAdjustment = 0
                For Index = 0 To Me.Count - 1
                    _TotalAdjustment = _TotalAdjustment + Me(Index).Adjustment
                Next
                Return _TotalAdjustment
            End Get
            Set(value As Decimal)
                _TotalAdjustment = value
            End Set
        End Property
        Public Property TotalNewBalance As Decimal Implements IOrderAdvancedAdjustmentInfoList.TotalNewBalance
            Get
                _TotalNewBalance = 0
                For Index = 0 To Me.Count - 1
                    _TotalNewBalance = _TotalNewBalance + Me(Index).NewBalance
                Next
                Return _TotalNewBalance
            End Get

            Set(value As Decimal)
                ' The setter adds to the field rather than replacing it, but each read sums the
                ' rows' new balances again, so neither write survives a read.
                _TotalNewBalance += value
            End Set
        End Property
        Public ReadOnly Property BaseBalanceAmount As Decimal Implements IOrderAdvancedAdjustmentInfoList.BaseBalanceAmount
            Get
                ' Comes from the order line, so Fill must have run.
                Return _OrderDetailToAdjust.LineBalanceAmount
            End Get
        End Property
        Public ReadOnly Property ResultingBalance As Decimal Implements IOrderAdvancedAdjustmentInfoList.ResultingBalance
            Get
                ' Revenue adjustments leave the line balance unchanged; any other option subtracts
                ' the total adjustment, so a balance of 500 with adjustments totalling 120 gives
                ' 380.
                If _AdjustmentOption = "AdjustRevenue" Then
                    Return Me.BaseBalanceAmount()
                Else
                    Return Me.BaseBalanceAmount - Me.TotalAdjustment
                End If

            End Get
        End Property
        Public Property Comments As String Implements IOrderAdvancedAdjustmentInfoList.Comments
            Get
                ' Returns an empty string until set, which SaveFarTXNAdjustment rejects.
                Return _Comments.ToString
            End Get
            Set(ByVal value As String)
                _Comments = New System.Text.StringBuilder
                _Comments.Append(value)
            End Set
        End Property
        Public ReadOnly Property OrderDetailToAdjust As IBusinessObject Implements IOrderAdvancedAdjustmentInfoList.OrderDetailToAdjust
            Get
                Return _OrderDetailToAdjust
            End Get
        End Property
        Public ReadOnly Property OrderMasterToAdjust As IBusinessObject Implements IOrderAdvancedAdjustmentInfoList.OrderMasterToAdjust
            Get
                ' Exposes the first loaded order master, the one every issue in this class is
                ' added to.
                Return _OrderMasters(0)
            End Get
        End Property
        Private Function GetAdvancedAdjustmentIssue(Key As String) As AdvancedAdjustmentsIssue
            Dim skipAdd As Boolean
            Dim NewIssue As AdvancedAdjustmentsIssue

            ' The key combines the order line with the given name; an issue already in the line's
            ' validation issues under that key is returned for reuse, otherwise a new one is made,
            ' and callers then set its flags and add it to the order master's issues.
            Dim IssueKey As String = AdvancedAdjustmentsIssue.GetKey(_OrderDetailToAdjust, Key)

            If _OrderDetailToAdjust.ValidationIssues.Contains(IssueKey) Then

                NewIssue = DirectCast(_OrderDetailToAdjust.ValidationIssues(IssueKey), AdvancedAdjustmentsIssue)

                skipAdd = True
            Else
                NewIssue = New AdvancedAdjustmentsIssue(_OrderDetailToAdjust, Key)

            End If
            Return NewIssue
        End Function
    End Class ' OrderAdvancedAdjustments
End Namespace
