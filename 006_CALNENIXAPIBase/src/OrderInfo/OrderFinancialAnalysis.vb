' Totals the accounts-receivable transactions of one order, or of one line of it, into
' per-category sums that are kept twice: once from each row's BaseAmount and once from its
' ActualAmount. A caller builds the object with an organization and unit, then calls either Fill
' overload. Both overloads go through FillInformation, which loads the transactions through
' GetCollection, zeroes every total and walks the rows once, routing each row by its transaction
' type code. The read-only properties only expose what that pass leaves behind, so they read as
' zero until a fill has run. The currency code and the base-currency display flag are also set
' during the pass, from type 4 rows.
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.Common

Namespace OrderInfo
    ''' <summary>
    ''' Represents the accruals for a specific order or order line.
    ''' </summary>
    <Serializable(), System.ComponentModel.Bindable(True),
  System.ComponentModel.ToolboxItem(False),
  System.ComponentModel.ListBindable(True)>
    Public Class OrderFinancialAnalysis
        Implements CALNENIX.API.Core.IOrderFinancialAnalysis

        ''' <summary>
        ''' Each Base field sums BaseAmount of the matching rows, and its Inv counterpart further
        ''' down sums ActualAmount of the same rows, so the two sets differ only in which amount
        ''' column is added.
        ''' </summary>
        Private _BaseInvoicedSales As Decimal
        ''' <summary>
        ''' Total Invoiced AR Transctions (Typically Type 4)
        ''' </summary>
        Public ReadOnly Property BaseInvoicedSales() As Decimal Implements IOrderFinancialAnalysis.BaseInvoicedSales
            Get
                Return _BaseInvoicedSales
            End Get
        End Property

        ''' <summary>
        ''' Type 4 rows with an empty InvoiceNumber land here instead of in BaseInvoicedSales.
        ''' </summary>
        Private _BaseUnInvoicedSales As Decimal
        Public ReadOnly Property BaseUnInvoicedSales() As Decimal Implements IOrderFinancialAnalysis.BaseUnInvoicedSales
            Get
                Return _BaseUnInvoicedSales
            End Get
        End Property

        ''' <summary>
        ''' Type 5 and type 6 rows are both added into this one total.
        ''' </summary>
        Private _BaseAdjustments As Decimal
        Public ReadOnly Property BaseAdjustments() As Decimal Implements IOrderFinancialAnalysis.BaseAdjustments
            Get
                Return _BaseAdjustments
            End Get
        End Property

        ''' <summary>
        ''' Sum of every type 2 row.
        ''' </summary>
        Private _BaseRefunds As Decimal
        Public ReadOnly Property BaseRefunds() As Decimal Implements IOrderFinancialAnalysis.BaseRefunds
            Get
                Return _BaseRefunds
            End Get
        End Property

        ''' <summary>
        ''' Only posted type 1 rows count here; unposted ones go to BaseUnpostedReceipts instead.
        ''' </summary>
        Private _BaseClearedReceipts As Decimal
        Public ReadOnly Property BaseClearedReceipts() As Decimal Implements IOrderFinancialAnalysis.BaseClearedReceipts
            Get
                Return _BaseClearedReceipts
            End Get
        End Property

        ''' <summary>
        ''' Type 9 rows whose receipt carries a non-empty CCReference; the same rows are also
        ''' counted in BaseFutureScheduledReceipts.
        ''' </summary>
        Private _BaseDeferredCreditCards As Decimal
        Public ReadOnly Property BaseDeferredCreditCards() As Decimal Implements IOrderFinancialAnalysis.BaseDeferredCreditCards
            Get
                Return _BaseDeferredCreditCards
            End Get
        End Property

        ''' <summary>
        ''' Every type 3 row, including the ones that are also counted in BaseReversedTransfers.
        ''' </summary>
        Private _BaseTransfers As Decimal
        Public ReadOnly Property BaseTransfers() As Decimal Implements IOrderFinancialAnalysis.BaseTransfers
            Get
                Return _BaseTransfers
            End Get
        End Property

        ''' <summary>
        ''' Recomputed after each row as invoiced plus uninvoiced sales, cleared receipts,
        ''' adjustments, refunds and transfers; unposted receipts, type 9 rows and rows of unmatched
        ''' type codes stay out of it.
        ''' </summary>
        Private _BaseClearedBalance As Decimal
        Public ReadOnly Property BaseClearedBalance() As Decimal Implements IOrderFinancialAnalysis.BaseClearedBalance
            Get
                Return _BaseClearedBalance
            End Get
        End Property

        ''' <summary>
        ''' Running sum of BaseAmount over every row regardless of type code, so it also includes
        ''' rows that the Select Case ignores.
        ''' </summary>
        Private _BaseRecordedBalance As Decimal
        Public ReadOnly Property BaseRecordedBalance() As Decimal Implements IOrderFinancialAnalysis.BaseRecordedBalance
            Get
                Return _BaseRecordedBalance
            End Get
        End Property

        Private _BaseUnpostedReceipts As Decimal
        Public ReadOnly Property BaseUnpostedReceipts() As Decimal Implements IOrderFinancialAnalysis.BaseUnpostedReceipts
            Get
                Return _BaseUnpostedReceipts
            End Get
        End Property

        ''' <summary>
        ''' A subset of BaseUnpostedReceipts: unposted type 1 rows with a positive ReceiptNumber and
        ''' receipt status P, which are counted in both totals.
        ''' </summary>
        Private _BasePendingCreditCards As Decimal
        Public ReadOnly Property BasePendingCreditCards() As Decimal Implements IOrderFinancialAnalysis.BasePendingCreditCards
            Get
                Return _BasePendingCreditCards
            End Get
        End Property

        ''' <summary>
        ''' Every type 9 row, whether or not it also counts as a deferred credit card.
        ''' </summary>
        Private _BaseFutureScheduledReceipts As Decimal
        Public ReadOnly Property BaseFutureScheduledReceipts() As Decimal Implements IOrderFinancialAnalysis.BaseFutureScheduledReceipts
            Get
                Return _BaseFutureScheduledReceipts
            End Get
        End Property


        ''' <summary>
        ''' Type 1 rows from application FAR003B whose receipt info is missing or has an empty
        ''' CCReference; these amounts are added on top of the cleared or unposted total that the
        ''' same row already fed.
        ''' </summary>
        Private _BaseReversedReceipts As Decimal
        Public ReadOnly Property BaseReversedReceipts() As Decimal Implements IOrderFinancialAnalysis.BaseReversedReceipts
            Get
                Return _BaseReversedReceipts
            End Get
        End Property

        Private _BaseReversedTransfers As Decimal
        ''' <summary>
        ''' Type 3 rows whose receipt status is C; these are also part of BaseTransfers.
        ''' </summary>
        Public ReadOnly Property BaseReversedTransfers() As Decimal Implements IOrderFinancialAnalysis.BaseReversedTransfers
            Get
                Return _BaseReversedTransfers
            End Get
        End Property

        ''' <summary>
        ''' FAR003B type 1 rows whose receipt has a CCReference; only that reference decides the
        ''' split from BaseReversedReceipts.
        ''' </summary>
        Private _BaseReversedCCRejects As Decimal
        Public ReadOnly Property BaseReversedCCRejects() As Decimal Implements IOrderFinancialAnalysis.BaseReversedCCRejects
            Get
                Return _BaseReversedCCRejects
            End Get
        End Property


        'Invoice Information
        Private _InvInvoicedSales As Decimal
        ''' <summary>
        ''' The Inv totals mirror the Base ones above field for field, but they sum ActualAmount
        ''' instead of BaseAmount.
        ''' </summary>
        Public ReadOnly Property InvInvoicedSales() As Decimal Implements IOrderFinancialAnalysis.InvInvoicedSales
            Get
                Return _InvInvoicedSales
            End Get
        End Property

        Private _InvUnInvoicedSales As Decimal
        Public ReadOnly Property InvUnInvoicedSales() As Decimal Implements IOrderFinancialAnalysis.InvUnInvoicedSales
            Get
                Return _InvUnInvoicedSales
            End Get
        End Property

        Private _InvAdjustments As Decimal
        Public ReadOnly Property InvAdjustments() As Decimal Implements IOrderFinancialAnalysis.InvAdjustments
            Get
                Return _InvAdjustments
            End Get
        End Property

        Private _InvRefunds As Decimal
        Public ReadOnly Property InvRefunds() As Decimal Implements IOrderFinancialAnalysis.InvRefunds
            Get
                Return _InvRefunds
            End Get
        End Property

        Private _InvClearedReceipts As Decimal
        Public ReadOnly Property InvClearedReceipts() As Decimal Implements IOrderFinancialAnalysis.InvClearedReceipts
            Get
                Return _InvClearedReceipts
            End Get
        End Property

        Private _InvDeferredCreditCards As Decimal
        Public ReadOnly Property InvDeferredCreditCards() As Decimal Implements IOrderFinancialAnalysis.InvDeferredCreditCards
            Get
                Return _InvDeferredCreditCards
            End Get
        End Property

        Private _InvTransfers As Decimal
        Public ReadOnly Property InvTransfers() As Decimal Implements IOrderFinancialAnalysis.InvTransfers
            Get
                Return _InvTransfers
            End Get
        End Property

        ''' <summary>
        ''' Built by the same formula as BaseClearedBalance, using the Inv totals.
        ''' </summary>
        Private _InvClearedBalance As Decimal
        Public ReadOnly Property InvClearedBalance() As Decimal Implements IOrderFinancialAnalysis.InvClearedBalance
            Get
                Return _InvClearedBalance
            End Get
        End Property

        Private _InvRecordedBalance As Decimal
        Public ReadOnly Property InvRecordedBalance() As Decimal Implements IOrderFinancialAnalysis.InvRecordedBalance
            Get
                Return _InvRecordedBalance
            End Get
        End Property


        Private _InvUnpostedReceipts As Decimal
        Public ReadOnly Property InvUnpostedReceipts() As Decimal Implements IOrderFinancialAnalysis.InvUnpostedReceipts
            Get
                Return _InvUnpostedReceipts
            End Get
        End Property

        Private _InvPendingCreditCards As Decimal
        Public ReadOnly Property InvPendingCreditCards() As Decimal Implements IOrderFinancialAnalysis.InvPendingCreditCards
            Get
                Return _InvPendingCreditCards
            End Get
        End Property

        Private _InvFutureScheduledReceipts As Decimal
        Public ReadOnly Property InvFutureScheduledReceipts() As Decimal Implements IOrderFinancialAnalysis.InvFutureScheduledReceipts
            Get
                Return _InvFutureScheduledReceipts
            End Get
        End Property

        Private _InvReversedReceipts As Decimal
        Public ReadOnly Property InvReversedReceipts() As Decimal Implements IOrderFinancialAnalysis.InvReversedReceipts
            Get
                Return _InvReversedReceipts
            End Get
        End Property

        Private _InvReversedTransfers As Decimal
        Public ReadOnly Property InvReversedTransfers() As Decimal Implements IOrderFinancialAnalysis.InvReversedTransfers
            Get
                Return _InvReversedTransfers
            End Get
        End Property

        Private _InvReversedCCRejects As Decimal
        Public ReadOnly Property InvReversedCCRejects() As Decimal Implements IOrderFinancialAnalysis.InvReversedCCRejects
            Get
                Return _InvReversedCCRejects
            End Get
        End Property

        ''' <summary>
        ''' Taken from the last type 4 row read. FillInformation does not reset it, so a fill with
        ''' no type 4 rows keeps whatever an earlier fill left, or Nothing.
        ''' </summary>
        Private _ActualCurrencyCode As String
        Public ReadOnly Property ActualCurrencyCode() As String Implements IOrderFinancialAnalysis.ActualCurrencyCode
            Get
                Return _ActualCurrencyCode
            End Get
        End Property

        ''' <summary>
        ''' Created once in the constructor. Its OrgId and OrgUnitId scope the transaction query and
        ''' pick the organization whose currency is compared against type 4 rows.
        ''' </summary>
        Private _BusinessContext As BusinessContext
        ''' <summary>
        ''' True when the last type 4 row's currency differs from the organization's currency code.
        ''' The public setter lets a caller override it, but the next fill that meets a type 4 row
        ''' overwrites it.
        ''' </summary>
        Private _boolDisplayBaseCurrencyControls As Boolean
        Public Property DisplayBaseCurrencyControls() As Boolean Implements IOrderFinancialAnalysis.DisplayBaseCurrencyControls
            Get
                Return _boolDisplayBaseCurrencyControls
            End Get
            Set(ByVal value As Boolean)
                _boolDisplayBaseCurrencyControls = value
            End Set
        End Property

        ''' <summary>
        ''' Totals every AR transaction of the order, with no line filter.
        ''' </summary>
        Public Sub Fill(ByVal OrderNumber As String) Implements IOrderFinancialAnalysis.Fill
            FillInformation(OrderNumber)
        End Sub

        ''' <summary>
        ''' Restricts the totals to one order line; any line number from 0 upward is applied as a
        ''' filter.
        ''' </summary>
        Public Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) Implements IOrderFinancialAnalysis.Fill
            FillInformation(OrderNumber, OrderLineNumber)
        End Sub

        Private Sub FillInformation(ByVal OrderNumber As String, Optional OrderLineNumber As Integer = -1)

            Dim arTransactions As API.AccountingInfo.IARTransactions
            ' The collection is fetched for the context's organization and unit and then cast to
            ' the AR transactions interface, so CType throws if it is any other type.
            arTransactions = CType(GetCollection(_BusinessContext.OrgId, _BusinessContext.OrgUnitId, NamespaceEnum.AccountingInfo, "ARTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
            With arTransactions
                .Filter.Add("OrderNumber", OrderNumber)
                If OrderLineNumber > -1 Then
                    .Filter.Add("OrderLineNumber", OrderLineNumber.ToString)
                End If
                .Fill()
            End With
            Dim arTransaction As API.AccountingInfo.IARTransaction

            ' All totals are zeroed before the loop so that a second fill on the same object does
            ' not add onto the previous sums; with no matching rows, every total stays 0.
            _BaseInvoicedSales = 0
            _BaseUnInvoicedSales = 0
            _BaseAdjustments = 0
            _BaseRefunds = 0
            _BaseClearedReceipts = 0
            _BaseDeferredCreditCards = 0
            _BaseTransfers = 0
            _BaseClearedBalance = 0
            _BaseRecordedBalance = 0
            _BaseUnpostedReceipts = 0
            _BasePendingCreditCards = 0
            _BaseFutureScheduledReceipts = 0
            _BaseReversedReceipts = 0
            _BaseReversedTransfers = 0
            _BaseReversedCCRejects = 0
            _InvInvoicedSales = 0
            _InvUnInvoicedSales = 0
            _InvAdjustments = 0
            _InvRefunds = 0
            _InvClearedReceipts = 0
            _InvDeferredCreditCards = 0
            _InvTransfers = 0
            _InvClearedBalance = 0
            _InvRecordedBalance = 0
            _InvUnpostedReceipts = 0
            _InvPendingCreditCards = 0
            _InvFutureScheduledReceipts = 0
            _InvReversedReceipts = 0
            _InvReversedTransfers = 0
            _InvReversedCCRejects = 0
            For Each arTransaction In arTransactions
                ' Each row is routed by its type code string. Codes other than 1, 2, 3, 4, 5, 6
                ' and 9 match no case and only reach the running balances below.
                Select Case arTransaction.TransactionTypeCodeString
                    Case "1"
                        ' Posted rows count as cleared and unposted ones as unposted; the ElseIf
                        ' is the plain opposite of this test, so exactly one of the two branches
                        ' runs.
                        If arTransaction.PostedFlag Then
                            _BaseClearedReceipts += arTransaction.BaseAmount
                            _InvClearedReceipts += arTransaction.ActualAmount
                        ElseIf Not arTransaction.PostedFlag Then
                            _BaseUnpostedReceipts += arTransaction.BaseAmount
                            _InvUnpostedReceipts += arTransaction.ActualAmount
                            ' Pending credit cards are only looked for on unposted rows whose
                            ' receipt number is greater than 0, and their amount also stays in the
                            ' unposted total.
                            If arTransaction.ReceiptNumber > 0 Then
                                If arTransaction.ReceiptInfo.ReceiptStatusCodeString = "P" Then
                                    _BasePendingCreditCards += arTransaction.BaseAmount
                                    _InvPendingCreditCards += arTransaction.ActualAmount
                                End If
                            End If
                        End If
                        ' Runs regardless of the posted test above, so a FAR003B row is counted
                        ' both in cleared or unposted receipts and in one of the two reversal
                        ' totals; a row without receipt info, or with an empty CCReference, counts
                        ' as a reversed receipt.
                        If arTransaction.Application = "FAR003B" AndAlso (arTransaction.ReceiptInfo Is Nothing OrElse Functions.NVLString(arTransaction.ReceiptInfo.CCReference).Length = 0) Then
                            _BaseReversedReceipts += arTransaction.BaseAmount
                            _InvReversedReceipts += arTransaction.ActualAmount
                        ElseIf arTransaction.Application = "FAR003B" AndAlso arTransaction.ReceiptInfo.CCReference.Length > 0 Then
                            _BaseReversedCCRejects += arTransaction.BaseAmount
                            _InvReversedCCRejects += arTransaction.ActualAmount
                        End If
                    Case "2"
                        _BaseRefunds += arTransaction.BaseAmount
                        _InvRefunds += arTransaction.ActualAmount
                    Case "3"
                        _BaseTransfers += arTransaction.BaseAmount
                        _InvTransfers += arTransaction.ActualAmount
                        ' Transfers with receipt status C are added to the reversed totals while
                        ' also staying in the transfer totals.
                        If arTransaction.ReceiptInfo.ReceiptStatusCodeString = "C" Then
                            _BaseReversedTransfers += arTransaction.BaseAmount
                            _InvReversedTransfers += arTransaction.ActualAmount
                        End If
                    Case "4"
                        ' Compares this row's currency with the organization's cached currency
                        ' code. The flag and ActualCurrencyCode are rewritten by each type 4 row,
                        ' so with mixed currencies the last row decides.
                        If arTransaction.ActualCurrencyCode = CachedApplicationData.ApplicationDataCache. _
                            ApplicationOrganization(_BusinessContext.OrgId). _
                            CurrencyCodeString Then
                            Me.DisplayBaseCurrencyControls = False
                        Else
                            Me.DisplayBaseCurrencyControls = True
                        End If
                        _ActualCurrencyCode = arTransaction.ActualCurrencyCode
                        ' A non-empty InvoiceNumber decides between invoiced and uninvoiced sales;
                        ' for example, a row of 100 with an invoice and one of 25 without give
                        ' totals of 100 and 25.
                        If arTransaction.InvoiceNumber.Length > 0 Then
                            _BaseInvoicedSales += arTransaction.BaseAmount
                            _InvInvoicedSales += arTransaction.ActualAmount
                        Else
                            _BaseUnInvoicedSales += arTransaction.BaseAmount
                            _InvUnInvoicedSales += arTransaction.ActualAmount
                        End If
                    ' Codes 5 and 6 both feed the same adjustments totals.
                    Case "5"
                        _BaseAdjustments += arTransaction.BaseAmount
                        _InvAdjustments += arTransaction.ActualAmount
                    Case "6"
                        _BaseAdjustments += arTransaction.BaseAmount
                        _InvAdjustments += arTransaction.ActualAmount
                    Case "9"
                        ' Only rows with receipt info and a non-empty CCReference count as
                        ' deferred credit cards, but every type 9 row is added to the future
                        ' scheduled totals below.
                        If Not arTransaction.ReceiptInfo Is Nothing Then
                            If Functions.NVLString(arTransaction.ReceiptInfo.CCReference) <> "" Then
                                _BaseDeferredCreditCards += arTransaction.BaseAmount
                                _InvDeferredCreditCards += arTransaction.ActualAmount
                            End If
                        End If
                        _BaseFutureScheduledReceipts += arTransaction.BaseAmount
                        _InvFutureScheduledReceipts += arTransaction.ActualAmount
                End Select
                ' The recorded balance adds every row, while the cleared balance is recomputed
                ' from the category totals after each row, so only its value after the last row
                ' matters. For example, a type 4 row of 100, a posted type 1 row of -60 and a type
                ' 9 row of -40 give a recorded balance of 0 and a cleared balance of 40.
                _BaseRecordedBalance += arTransaction.BaseAmount
                _BaseClearedBalance = _BaseInvoicedSales + _BaseUnInvoicedSales + _BaseClearedReceipts + _BaseAdjustments + _BaseRefunds + _BaseTransfers
                _InvRecordedBalance += arTransaction.ActualAmount
                _InvClearedBalance = _InvInvoicedSales + _InvUnInvoicedSales + _InvClearedReceipts + _InvAdjustments + _InvRefunds + _InvTransfers
            Next
        End Sub

        ''' <summary>
        ''' The constructor only builds the business context; no totals are loaded until a Fill
        ''' overload is called.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            _BusinessContext = New BusinessContext(OrgId, OrgUnitId)
        End Sub
    End Class

End Namespace
