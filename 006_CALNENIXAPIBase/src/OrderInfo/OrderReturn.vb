' Builds and saves the return of one order line, including any refund, transaction reversals and
' intercompany postings. The constructor captures the order master, its details, the line being
' returned, the billing customer, the invoice currency and the payable account, then calls
' DoReturns. CreateRefundAndSaveReturn later takes a master object and works in a fixed order:
' inventory or component quantities, full-return reversals, line transactions, refund,
' intercompany postings, line amounts, comments, and finally the save through the master's
' container. Line details come from the master passed to that method, while transaction loops read
' the master captured at construction. The intercompany path runs CreateInterCompanyTransactions,
' then InterCompanyTransfers per selected line, which uses DoesAROrPPLTxnExist and the ARCompany
' value set earlier in the same call.
#Region "Imports statements"

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Text
Imports Milerel.DataServices.Common.BusinessObject
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.IndirectoryInfo
Imports CALNENIX.API.Inventory
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Client.Implementation
Imports CALNENIX.Common
Imports CALNENIX.Common.Utilities
Imports CALNENIX.Enumerations

#End Region

Namespace OrderInfo

    <Serializable(),
     System.ComponentModel.Category("CALNENIX"),
     System.ComponentModel.Description("Returns"),
     System.ComponentModel.ListBindable(True),
     System.ComponentModel.Bindable(True)>
    Partial Public Class OrderReturn
        Implements IReturn, INotifyPropertyChanged

#Region "Constants"

        ''' <summary>
        ''' constants
        ''' </summary>
        ''' <remarks></remarks>
        Protected Const AVG_COST_METHOD As String = "AVERAGE"
        Protected Const MANUAL_COST_METHOD As String = "MANUAL"

#End Region

#Region "Private variables"

        Private _OrderDetails As CALNENIX.API.OrderInfo.IOrderDetails
        ''' <summary>
        ''' Order line number of the line being returned; the constructor sets it and every line
        ''' filter in this class compares against it.
        ''' </summary>
        Private _LineToBeReturned As Integer
        Private _IsReturnValid As Boolean
        Private _IsRefundPossible As Boolean
        Private _ArTransactions As IARTransactions
        Private _ArTransactionDetails As IARTransactionDetails
        Private _BillCustomerId As String
        Private _BillSubCustomerId As Integer
        Private _OrderNo As String
        Private _OrderMaster As CALNENIX.API.OrderInfo.IOrderMaster
        Private _CancellationFees As Decimal
        Private _ActualRefund As Decimal
        Private _Invoiced As Decimal
        Private _AccountReceivable As Decimal
        Private _ShipAmount As Decimal
        Private _Description As String
        Private _ARCompany As String
        Private _CancellationAccount As String
        Private _RefundReference As String
        Private _OrderExchangeRate As Decimal
        Private _IsMultipleReciepts As Boolean
        Private _IsPreSettled As Boolean
        Private _OriginalWareHouse As String
        Private _OriginalBinLocation As String
        Private _IsReturnToInventory As Boolean
        Private _IsReturnToOriginalWarehouse As Boolean
        Private _RemainingProductAmount As Decimal
        Private _NewLineTotal As Decimal
        Private _AccountPayable As Decimal
        Private _ReceiptTotal As Decimal
        Private _SelectedWarehouse As String
        Private _SelectedBinLocation As String
        Private _PayableAccount As String
        Private _QuantityReturned As Integer
        Private _OriginalQuantity As Integer
        Private _ArAccount As String
        Private _IsSaved As Boolean
        Private _IsReturnable As Boolean
        Private _CashAccount As String
        ''' <summary>
        ''' The order line being returned. The constructor looks it up, and
        ''' CreateRefundAndSaveReturn looks it up again on the master it is given.
        ''' </summary>
        Private _Detail As CALNENIX.API.OrderInfo.IOrderDetail
        Private _OriginalShipAmount As Decimal
        Private _IsCancelFeeOverridden As Boolean
        Private _ReceiptDetails As CALNENIX.API.Core.ICancellationReceiptDetails
        Private _IsRecomputeRefundAmount As Boolean
        Private _OrderBalance As Decimal
        Private _IsCCReceiptExists As Boolean
        Private _IsMultipleReceipt As Boolean
        Private _ReceiptCountDescription As String
        Private _CCReceiptCountDescription As String
        Private _IsMultipleCCReceipts As Boolean
        Private _LeftOnAccount As Decimal
        Private _IsReturnComponents As Boolean
        Private _ReturnReasonCodeList As CALNENIX.API.Core.ICodeList
        Private _WareHouseList As CALNENIX.API.Core.ICodeList
        Private _Container As CALNENIX.API.Core.IReturns
        Private _Comments As String
        ''' <summary>
        ''' Starts empty; the comment logic treats user comments equal to this value as if none were
        ''' entered.
        ''' </summary>
        Private _DefaultComments As String = String.Empty
        Private _InvoiceCurrency As String
        Private _ActualQuantityReturned As Integer
        Private _OriginalCancellationFees As Decimal
        Private _ActualAdjustment As Decimal
        Private _OriginalActualAdjustment As Decimal
        Private _CanCallRecompute As Boolean = True
        Private _NewOrderAmount As Decimal
        Private _prvCancellationFee As Decimal
        Private _prvShipAmount As Decimal
        Private _prvTaxAmount As Decimal

#End Region

#Region "Constructor/Destructor"

        ''' <summary>
        ''' Constructor
        ''' </summary>
        ''' <param name="oMaster"></param>
        ''' <param name="LineToBeReturned"></param>
        Public Sub New(ByVal oMaster As IOrderMaster, ByVal LineToBeReturned As Integer)
            ' DoReturns is called only after every field below has been assigned from the master.
            Try
                Me._OrderMaster = oMaster
                Me._OrderDetails = oMaster.Details
                ' The line is located by matching its OrderLineNumber property against the
                ' requested line number.
                Me._Detail = CType(Me._OrderDetails.FindObject("OrderLineNumber", LineToBeReturned), IOrderDetail)
                Me._BillCustomerId = oMaster.BillMasterCustomerId
                Me._BillSubCustomerId = oMaster.BillSubCustomerId
                Me._OrderNo = oMaster.OrderNumber
                Me._InvoiceCurrency = Me._OrderMaster.CurrencyCodeString()
                Me._LineToBeReturned = LineToBeReturned
                ' The payable account comes from the first GL system account of the order's
                ' organization unit.
                Me.PayableAccount = oMaster.OrganizationUnitInfo.GLSystemAccounts.Item(0).PayableAccountString()

                DoReturns()
            Catch ex As Exception
                Throw ex
            End Try
        End Sub

#End Region

#Region "INotifyPropertyChanged Members"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>
        ''' Raises PropertyChanged with the given name; an exception from a handler is rethrown to
        ''' the caller.
        ''' </summary>
        Public Sub NotifyPropertyChanged(ByVal propertyName As String)
            Try
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
            Catch ex As Exception
                Throw
            End Try
        End Sub

#End Region

#Region "Properties"

        Private _DiscountsFetchedFromDB As Hashtable = Nothing


#End Region

#Region "Cancel with Refund methods"

        ''' <summary>
        ''' Applies the return to the given master and saves it. It returns True only when the
        ''' container save succeeds and False when refund creation or the save fails; other errors
        ''' are rethrown. The object passed in must be an IOrderMaster, because DirectCast throws on
        ''' any other type. Field values such as QuantityReturned, OriginalQuantity, NewLineTotal,
        ''' ActualRefund, CancellationFees and ShipAmount must be set before the call, since every
        ''' branch below reads them.
        ''' </summary>
        Public Function CreateRefundAndSaveReturn(ByVal oMaster As Object) As Boolean Implements CALNENIX.API.Core.IReturn.CreateRefundAndSaveReturn

            Dim stbComments As New StringBuilder()
            Dim sReturnComments As String
            Dim Detail As CALNENIX.API.OrderInfo.IOrderDetail
            Dim oOrderDetails As IOrderDetails
            Dim oTransaction As IARTransaction
            Dim oOrderMaster As IOrderMaster
            Dim oReqSet As CALNENIX.Interfaces.IRequestSet = Nothing
            Dim oResSet As CALNENIX.Interfaces.IResultSet = Nothing
            Try
                oOrderMaster = DirectCast(oMaster, IOrderMaster)

                'Get  address of detail object
                _Detail = CType(oOrderMaster.Details.FindObject("OrderLineNumber", LineToBeReturned), IOrderDetail)

                oOrderDetails = oOrderMaster.Details()
                ' Inside this block, ARCompany is taken from ArAccount's company unless the line
                ' is a service product priced as COMP or a zero-priced product. In those cases
                ' ARCompany keeps its earlier value, which InterCompanyTransfers later compares
                ' against detail companies.
                With _Detail

                    'CHG0039857: Enable On Account Cancellation
                    .CanRecalculatePrice = True

                    'CHG0036335-optimization
                    If Not (StringsEqual(.ProductTypeCodeString, "S") AndAlso
                       StringsEqual(.Product.PricingMethodCodeString, "COMP")) AndAlso
                       Not .Product.ZeroPriceFlag Then
                        'Set Item subsidiary
                        ARCompany = GetCompanyForAccount(ArAccount)
                    End If

                    'DE 23691

                    _ActualQuantityReturned = QuantityReturned

                    ' Lines of type IC only update the current component's order quantity. All
                    ' other lines have their inventory details updated for the return.
                    If StringsEqual(.LineTypeCodeString, "IC") Then

                        UpdateOrderQuantityForCurrentComponentOnly(_Detail)
                    Else
                        UpdateInventoryDetails(_Detail)
                    End If

                    'DE 23691

                    ' OC-4099/4049 Update all write offs and FAR txns only in case of FULL RETURN.

                    If RemainingProductAmount = 0 AndAlso QuantityReturned = OriginalQuantity Then
                        ' Reversals run only on a full return: no remaining product amount and the
                        ' whole quantity returned. Returning 3 of 5 units, for example, skips
                        ' both.
                        ReverseWriteOffs(LineToBeReturned)
                        ReverseFarTxns(LineToBeReturned)
                    End If

                    ' Only type "9" transactions of the returned line are touched, read from the
                    ' master captured when this object was built.
                    For Each oTransaction In _OrderMaster.Transactions
                        If oTransaction.OrderLineNumber = LineToBeReturned AndAlso StringsEqual(oTransaction.TransactionTypeCodeString, "9") Then
                            If oTransaction.ReceiptNumber > 0 AndAlso oTransaction.ActualAmount <> 0 Then
                                ' A receipted, non-zero transaction is reset to the negated new
                                ' line total, with the base in base-currency rounding. Example:
                                ' NewLineTotal 40, Xrate 0.8 gives actual -40 and base -50.
                                ' Otherwise both amounts are zeroed.
                                oTransaction.ActualAmount = NewLineTotal * -1
                                ' The base amount is converted with the transaction's own rate, so
                                ' a zero Xrate raises a Decimal division-by-zero exception here.
                                oTransaction.BaseAmount = Currency.Round(oTransaction.ActualAmount / _
                                                                         oTransaction.Xrate, _
                                                                         _OrderMaster.BaseCurrency())
                            Else
                                oTransaction.BaseAmount = 0
                                oTransaction.ActualAmount = 0
                            End If
                        End If
                    Next oTransaction

                    'Remove payment schedules and make the line payable immediately
                    If _Detail.PaymentSchedules.Count > 0 Then
                        ' Once schedules are cleared, the line switches to the IMMEDIATE pay
                        ' frequency so no instalments remain on it.
                        _Detail.PaymentSchedules.RemoveAll()
                        _Detail.PayFrequencyCode.Code = "IMMEDIATE"
                    End If

                    'Create a Refund txn for the order line
                    If ActualRefund > 0 Then
                        ' A refund is only created for a positive amount. A failed refund returns
                        ' False before the intercompany postings and the save, so the in-memory
                        ' changes made above stay unsaved.
                        If Not CreateRefundTxn() Then
                            Return False
                        End If
                    End If

                    ''On Account cancellation requires a Intercompany Txn to be created
                    CreateInterCompanyTransactions(oOrderDetails)

                    ' Save the record
                    .PreventRecursion = True
                    ' Recursion prevention is switched on and amount properties are made writable
                    ' before the assignments below.
                    .SetReadOnlyPropertyForAmounts(False)

                    'Re-setting of actual amounts at line level
                    If QuantityReturned = OriginalQuantity Then

                        ' On a full return, non-IC lines are marked "R", dated with the server
                        ' date, and their ordered quantity is added to ReturnedQuantity; IC lines
                        ' keep their status and quantities.
                        If Not StringsEqual(.LineTypeCodeString, "IC") Then

                            .LineStatusCode.Code = "R"
                            SetLineStatusDate(_Detail, App.ServerDateTime().Date)
                            .ReadOnly("ReturnedQuantity") = False
                            .ReturnedQuantity += .OrderQuantity
                        End If
                        ' On a full return every actual amount is cleared, then shipping and
                        ' cancellation are restored. ActualShipAmount is zeroed here and set back
                        ' to ShipAmount after the cancellation amount.
                        .ActualUnitPrice = 0
                        .ActualUnitDiscount = 0
                        .ActualCouponAmount = 0
                        .ActualAgencyUnitDiscount = 0
                        .AgencyDiscountPercent = 0
                        .ActualExtendedAmount = 0
                        .ActualShipAmount = 0
                        .ActualAdjustment = 0
                        .ActualSpaceCreditAmount = 0
                        .ActualTradeForServiceAmount = 0
                        .ActualShipTaxAmount = 0
                        .ActualSalesTaxAmount = 0
                        .ActualVatTaxAmount = 0
                        .ActualTaxAmount = 0
                        ' The new fee is added to the value the line had when loaded, not to its
                        ' current value. For example, a fee of 10 on an original 5 gives 15.
                        .ActualCancellationAmount = CDec(CancellationFees + _Detail.GetOriginalPropertyValue("ActualCancellationAmount"))
                        .ActualShipAmount = ShipAmount
                        ' Base amounts are refreshed before tax is recalculated for this line;
                        ' shipping tax is recalculated only when a shipping amount remains.
                        SetBaseAmounts(_Detail)

                        oOrderMaster.CalculateTaxForOrder(.OrderLineNumber)
                        If ShipAmount > 0 Then
                            oOrderMaster.CalculateShippingTaxForOrder(.OrderLineNumber)
                        End If
                    End If
                    'Tx-6818:Initial amounts should be set to 0 and CC & AR txns needs to be created when Remaining Amount is 0.
                    If NewLineTotal = 0 Then
                        ' A zero new line total wipes every amount on the line, including the
                        ' cancellation and shipping just restored for a full return.
                        InitializeAmounts(_Detail)
                    End If
                    ' The total is the sum of extended amount, adjustment, tax, shipping and
                    ' cancellation, minus space credit and trade-for-service, rounded in the
                    ' invoice currency. For example, 100 - 10 + 8 + 5 + 15 gives 118.
                    .ActualTotalAmount = Currency.Round(.ActualExtendedAmount + _
                                                        .ActualAdjustment - _
                                                        .ActualSpaceCreditAmount - _
                                                        .ActualTradeForServiceAmount + _
                                                        .ActualTaxAmount + _
                                                        .ActualShipAmount + _
                                                        .ActualCancellationAmount, _
                                                        InvoiceCurrency)

                    ' Base amounts are recomputed only for a positive total. A zero total keeps
                    ' the base values already zeroed by InitializeAmounts or set earlier.
                    If .ActualTotalAmount > 0 Then
                        'CHG0030550
                        SetBaseAmounts(_Detail)

                        'End CHG0030550
                    End If
                    ' For inventoried INV products, or those with inventory details, the
                    ' return-to-inventory flag is cleared on the passed master when this return
                    ' does not go back to stock; the assignment is late bound because oMaster is
                    ' typed as Object.
                    If StringsEqual(_Detail.Subsystem, "INV") AndAlso _Detail.Product.InventoryProduct IsNot Nothing Then
                        If _Detail.Product.InventoryProduct.InventoriedFlag OrElse _Detail.Product.InventoryProduct.Details.Count > 0 Then
                            If Not Me.IsReturnToInventory Then
                                oMaster.IsReturnToInventory = False
                            End If
                        End If
                    End If
                End With
                If IsReturnComponents Then

                    ' Component lines are updated only when components are returned along with the
                    ' parent line.
                    UpdateOrderQuantityForComponentLines(oOrderDetails)
                End If

                ' Comments are written only for partial returns. Returning 2 of 5, for example,
                ' produces "Returned Quantity: 2 - Remaining Quantity: 3".
                If OriginalQuantity <> QuantityReturned Then

                    ' Empty comments, or comments equal to the default text, give a standard text
                    ' with the order and line numbers; otherwise the user text is followed by the
                    ' default text.
                    If String.IsNullOrEmpty(Comments) OrElse Comments = _DefaultComments Then

                        sReturnComments = String.Format("Return of Order No.{0} Line No. {1} (Returned Quantity: {2} - Remaining Quantity: {3})", _Detail.OrderNumber, _Detail.OrderLineNumber, _
                                                         QuantityReturned, OriginalQuantity - QuantityReturned)
                    Else

                        sReturnComments = String.Format("{0} - {1} (Returned Quantity: {2} - Remaining Quantity: {3})", Comments, _DefaultComments, QuantityReturned, OriginalQuantity - QuantityReturned)
                    End If

                    If Not String.IsNullOrEmpty(sReturnComments) Then
                        _Detail.IsCommentsUpdateRequired = True
                        _Detail.ReturnComments = sReturnComments
                    End If
                End If


                'Save and accept changes
                If CType(oMaster.Container, IOrderMasters).Save Then

                    'reset the comment properties after saving the transaction

                    For Each item As IOrderDetail In CType(oMaster, IOrderMaster).Details

                        ' Comment flags are cleared on every line after a successful save, so a
                        ' later save of the same master does not write the return comment again.
                        item.IsCommentsUpdateRequired = False
                        item.ReturnComments = ""

                    Next

                    Return True

                Else

                    Return False

                End If

            Catch ex As Exception
                Throw ex
            End Try

        End Function

        ''' <summary>
        ''' Derives each base-currency amount as the actual amount divided by the line's Xrate,
        ''' rounded in the base currency. For example, an actual total of 118 at rate 0.8 becomes
        ''' 147.50. When Xrate is zero or negative, nothing is changed. AgencyUnitDiscount, which
        ''' has no Base prefix, receives the converted agency discount.
        ''' </summary>
        Private Sub SetBaseAmounts(ByVal oDetail As IOrderDetail)
            Dim oOrderMaster As IOrderMaster
            Dim BaseCurrency As String
            Dim oOrderDetail As IOrderDetail
            oOrderMaster = oDetail.OrderMaster()
            BaseCurrency = oOrderMaster.BaseCurrency()
            oOrderDetail = oDetail
            With oOrderDetail

                If .Xrate > 0 Then
                    .PreventRecursion = True
                    .BaseTotalAmount = Currency.Round(.ActualTotalAmount / .Xrate, BaseCurrency)
                    .BaseTaxAmount = Currency.Round(.ActualTaxAmount / .Xrate, BaseCurrency)
                    .BaseShipTaxAmount = Currency.Round(.ActualShipTaxAmount / .Xrate, BaseCurrency)
                    .BaseShipAmount = Currency.Round(.ActualShipAmount / .Xrate, BaseCurrency)
                    .BaseUnitPrice = Currency.Round(.ActualUnitPrice / .Xrate, BaseCurrency)
                    .BaseUnitPriceTaxable = Currency.Round(.ActualUnitPriceTaxable / .Xrate, BaseCurrency)
                    .BaseUnitDiscount = Currency.Round(.ActualUnitDiscount / .Xrate, BaseCurrency)
                    .BaseExtendedAmount = Currency.Round(.ActualExtendedAmount / .Xrate, BaseCurrency)
                    .BaseAdjustment = Currency.Round(.ActualAdjustment / .Xrate, BaseCurrency)
                    .BaseCancellationAmount = Currency.Round(.ActualCancellationAmount / .Xrate, BaseCurrency)

                    .AgencyUnitDiscount = Currency.Round(.ActualAgencyUnitDiscount / .Xrate, BaseCurrency)
                    .BaseSpaceCreditAmount = Currency.Round(.ActualSpaceCreditAmount / .Xrate, BaseCurrency)
                    .BaseTradeForServiceAmount = Currency.Round(.ActualTradeForServiceAmount / .Xrate, BaseCurrency)
                    .BaseVatTaxAmount = Currency.Round(.ActualVatTaxAmount / .Xrate, BaseCurrency)
                    .BaseCouponAmount = Currency.Round(.ActualCouponAmount / .Xrate, BaseCurrency)
                    .BaseSalesTaxAmount = Currency.Round(.ActualSalesTaxAmount / .Xrate, BaseCurrency)
                End If

            End With
        End Sub

        ''' <summary>
        ''' Zeroes the line's actual and base amounts. Unit price, taxable unit price and unit
        ''' discount are cleared only on a full return, so a partial return keeps the unit pricing
        ''' for the units that remain.
        ''' </summary>
        Private Sub InitializeAmounts(ByVal oDetail As IOrderDetail)
            Dim oOrderDetail As IOrderDetail
            oOrderDetail = oDetail

            With oOrderDetail

                ' Amount properties are unlocked first, because the assignments below write to
                ' them.
                .SetReadOnlyPropertyForAmounts(False)

                .ActualCancellationAmount = 0
                .ActualTotalAmount = 0
                .BaseTotalAmount = 0
                .BaseCancellationAmount = 0
                'CHG0029649:Set tax, shipping and shipping tax amounts to 0
                .ActualTaxAmount = 0
                .ActualShipTaxAmount = 0
                .ActualShipAmount = 0
                If QuantityReturned = OriginalQuantity Then
                    .ActualUnitPrice = 0
                    .ActualUnitPriceTaxable = 0
                    .ActualUnitDiscount = 0
                    .BaseUnitPrice = 0
                    .BaseUnitPriceTaxable = 0
                    .BaseUnitDiscount = 0
                End If
                'CHG0036335-Return Performance
                .ActualExtendedAmount = 0
                .ActualAdjustment = 0
                .ActualAgencyUnitDiscount = 0
                .ActualSpaceCreditAmount = 0
                .ActualTradeForServiceAmount = 0
                .ActualVatTaxAmount = 0
                .ActualCouponAmount = 0
                .ActualSalesTaxAmount = 0
                .BaseTaxAmount = 0
                .BaseShipTaxAmount = 0
                .BaseShipAmount = 0
                .BaseExtendedAmount = 0
                .BaseAdjustment = 0
                .AgencyUnitDiscount = 0
                .BaseSpaceCreditAmount = 0
                .BaseTradeForServiceAmount = 0
                .BaseVatTaxAmount = 0
                .BaseCouponAmount = 0
                .BaseSalesTaxAmount = 0

            End With
        End Sub

        ''' <summary>
        ''' Loads the intercompany accounts of the order's organization once, then posts
        ''' intercompany transfers for the returned line. When components are returned, it also
        ''' posts them for each line whose RelatedLineNumber points to the returned line.
        ''' </summary>
        Private Sub CreateInterCompanyTransactions(ByVal oDetails As OrderDetails)

            Dim oDetail As OrderDetail
            Dim oInterCompanyAccounts As IGLIntercompanyAccounts
            Try

                oInterCompanyAccounts = CType(GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLIntercompanyAccounts"), IGLIntercompanyAccounts)
                oInterCompanyAccounts.Filter.Add("OrganizationId", _OrderMaster.OrganizationId)
                oInterCompanyAccounts.Fill()

                For Each oDetail In oDetails

                    'CHG0037922-(Return All)Inter Company Transactions must be created only for Line which is being returned.
                    If LineToBeReturned = oDetail.OrderLineNumber OrElse (IsReturnComponents AndAlso oDetail.RelatedLineNumber = LineToBeReturned) Then
                        InterCompanyTransfers(oDetail.OrderLineNumber, ARCompany, oInterCompanyAccounts)
                    End If

                Next

            Catch ex As Exception
                Throw ex
            End Try

        End Sub

        ''' <summary>
        ''' For each new AR transaction of the given line, finds details posted to a company other
        ''' than ARCompany and adds a pair of balancing postings. The first uses the account where
        ''' ARCompany owes or is owed by the detail's company, with the detail's base amount. The
        ''' second uses the mirror account with the amount negated. For example, a base amount of
        ''' 100 in company 02 with ARCompany 01 gives DUEFROM on 01's debit account for 100 and
        ''' DUETO on 02's credit account for -100. A missing account in either direction raises an
        ''' exception.
        ''' </summary>
        Friend Function InterCompanyTransfers(ByVal OrderLineNo As Integer,
                                             ByVal ARCompany As String,
                                             ByVal oInterCompanyAccounts As IGLIntercompanyAccounts,
                                             Optional ByVal pboolCashAccountingFlag As Boolean = False) As Boolean

            Dim blnFound As Boolean
            Dim ReversedCompanyNumber As String = String.Empty
            Dim Direction As String = String.Empty
            Dim AccountNumber As String = String.Empty
            Dim oTxn As IARTransaction = Nothing
            Dim oTxnDetail As IARTransactionDetail = Nothing
            Dim oGLIntercompanyAccount As IGLIntercompanyAccount = Nothing
            Dim strInvalidKey As String
            Dim oARTransDetails As IARTransactionDetails
            ' Holds the new postings; they are copied into the order's transactions only after all
            ' details have been scanned.
            oARTransDetails = CType(GetCollection(NamespaceEnum.AccountingInfo, "ARTransactionDetails"), IARTransactionDetails)
            Try

                'Find the order line in the Tansactions
                For Each oTxn In _OrderMaster.Transactions()
                    ' Only transactions created during this return are considered, because
                    ' existing ones carry the IsNewObjectFlag of False.
                    If OrderLineNo = oTxn.OrderLineNumber AndAlso oTxn.IsNewObjectFlag Then

                        'walk down each detail to see if any are going to a different IC company.
                        'If so, we must create a reversing AR GL to the other intercompany account.
                        For Each oTxnDetail In oTxn.Details()
                            'even though we are doing a whole order cancel, still need the check regarding original line number for child components
                            If OrderLineNo = oTxnDetail.OrderLineNumber Then
                                ' For component lines other than the returned line, the existence
                                ' check is skipped. For all other lines, a detail is skipped
                                ' unless its transaction holds an AR or PPL detail.
                                If LineToBeReturned <> OrderLineNo AndAlso IsReturnComponents Then
                                ElseIf Not DoesAROrPPLTxnExist(oTxn.Details, oTxnDetail.ARTransactionNumber) Then
                                    Continue For
                                End If
                                If ARCompany <> oTxnDetail.CompanyNumber() AndAlso _
                                    oTxn.ARTransactionNumber = oTxnDetail.ARTransactionNumber AndAlso _
                                    Not (StringsEqual(oTxnDetail.TransactionFunctionCode, "DUEFROM") OrElse _
                                    StringsEqual(oTxnDetail.TransactionFunctionCode, "DUETO")) Then 'Ignore Postings already done by IC transfer.
                                    blnFound = False
                                    For Each oGLIntercompanyAccount In oInterCompanyAccounts
                                        If StringsEqual(oGLIntercompanyAccount.CompanyNumberString, ARCompany) AndAlso StringsEqual(oGLIntercompanyAccount.ExternalCompanyNumber.ToString, oTxnDetail.CompanyNumber()) Then
                                            ''Here ARcompany is the company of item being sold
                                            ''CompanyNumber - The G/L company number.
                                            ''ExternalCompanyNumber - The external company number which currently owes or is owed by the master company
                                            blnFound = True
                                            ' A negative base amount on the AR company side is
                                            ' posted as DUETO to the credit account; a zero or
                                            ' positive amount is posted as DUEFROM to the debit
                                            ' account.
                                            If oTxnDetail.BaseAmount < 0 Then
                                                Direction = "DUETO"
                                                AccountNumber = oGLIntercompanyAccount.CreditAccountString()
                                                If AccountNumber.Length <> 0 Then
                                                    ' The reversed company is derived from the chosen
                                                    ' account only when that account number is not
                                                    ' empty.
                                                    ReversedCompanyNumber = GetCompanyForAccount(AccountNumber)
                                                End If
                                            Else
                                                Direction = "DUEFROM"
                                                AccountNumber = oGLIntercompanyAccount.DebitAccountString()
                                                If AccountNumber.Length <> 0 Then
                                                    ReversedCompanyNumber = GetCompanyForAccount(AccountNumber)
                                                End If
                                            End If
                                            'CHG0029649:Pass ARTrans detail collection to add IC transactions 
                                            AddInterCompanyTxn(oARTransDetails, oTxnDetail, oTxnDetail.ARTransactionNumber, oTxnDetail.BaseAmount, Direction, AccountNumber, ReversedCompanyNumber)
                                            Exit For
                                        End If

                                    Next
                                    ' Reaching this point without a match means no account pairs
                                    ' ARCompany with the detail's company.
                                    If Not blnFound Then
                                        Throw New Exception("Inter Company Accounts not defined")
                                    End If

                                    blnFound = False
                                    For Each oGLIntercompanyAccount In oInterCompanyAccounts
                                        If StringsEqual(oGLIntercompanyAccount.CompanyNumberString, oTxnDetail.CompanyNumber()) AndAlso StringsEqual(oGLIntercompanyAccount.ExternalCompanyNumber.ToString, ARCompany) Then
                                            ''Here ARcompany is the company of item being sold(opposite)
                                            ''CompanyNumber - The G/L company number.
                                            ''ExternalCompanyNumber - The external company number which currently owes or is owed by the master company
                                            blnFound = True
                                            ' Mirror of the first pass: the directions are swapped
                                            ' and the amount is negated, so the two postings
                                            ' cancel each other across the two companies.
                                            If oTxnDetail.BaseAmount < 0 Then
                                                Direction = "DUEFROM"
                                                AccountNumber = oGLIntercompanyAccount.DebitAccountString()
                                                If AccountNumber.Length <> 0 Then
                                                    ReversedCompanyNumber = GetCompanyForAccount(AccountNumber)
                                                End If
                                            Else
                                                Direction = "DUETO"
                                                AccountNumber = oGLIntercompanyAccount.CreditAccountString()
                                                If AccountNumber.Length <> 0 Then
                                                    ReversedCompanyNumber = GetCompanyForAccount(AccountNumber)
                                                End If
                                            End If
                                            'CHG0029649:Pass ARTrans detail collection to add IC transactions 
                                            AddInterCompanyTxn(oARTransDetails, oTxnDetail, oTxnDetail.ARTransactionNumber, oTxnDetail.BaseAmount * -1, Direction, AccountNumber, ReversedCompanyNumber)
                                            Exit For

                                        End If

                                    Next
                                    If Not blnFound Then
                                        Throw New Exception("Inter Company Accounts not defined")
                                    End If
                                End If

                            End If

                        Next

                    End If

                Next

                'CHG043206:Initiallize the AR Transactions to _Ordermaster.
                If oARTransDetails.Count > 0 Then

                    ' Each new posting is copied into a new detail of the order transaction with
                    ' the same AR transaction number. The copy is made only when the added detail
                    ' carries that same number.
                    For Each oTxnDetail In oARTransDetails
                        For Each oTxn In _OrderMaster.Transactions

                            If oTxn.ARTransactionNumber = oTxnDetail.ARTransactionNumber Then

                                _ArTransactionDetails = oTxn.Details()
                                Dim oTxnCloneDetail As IARTransactionDetail = _ArTransactionDetails.AddNew()
                                If oTxnDetail.ARTransactionNumber = oTxnCloneDetail.ARTransactionNumber Then
                                    CopyObject(oTxnDetail, oTxnCloneDetail)
                                End If
                            End If
                        Next

                    Next

                End If

                ' After the postings are added, any invalid-GL-account-setup issue recorded for
                ' this master is removed from its validation issues.
                strInvalidKey = InvalidGLAccountSetUpIssue.GetKey(_OrderMaster)
                If _OrderMaster.ValidationIssues.Contains(strInvalidKey) Then
                    _OrderMaster.ValidationIssues.Remove(strInvalidKey)
                End If

            Catch ex As Exception
                Throw ex
            Finally
            End Try

        End Function

        ''' <summary>
        ''' Returns True when any detail with the given transaction number has function code PPL or
        ''' AR, and False when none does.
        ''' </summary>
        Private Function DoesAROrPPLTxnExist(ByVal ArTransactionDetails As IARTransactionDetails, ByVal ARTransactionNumber As Integer) As Boolean
            Try

                For Each oArTransactionDetail As IARTransactionDetail In ArTransactionDetails
                    If oArTransactionDetail.ARTransactionNumber = ARTransactionNumber Then
                        If StringsEqual(oArTransactionDetail.TransactionFunctionCode, "PPL") OrElse StringsEqual(oArTransactionDetail.TransactionFunctionCode, "AR") Then
                            Return True
                        End If
                    End If
                Next
                Return False
            Catch ex As Exception

            End Try
        End Function
#End Region
    End Class
End Namespace
