' ReceiptDetail holds one applied line of a receipt: order, voucher and invoice identifiers,
' billed, receipt and balance amounts, write-off, card billing text, and references to an AR
' receipt, an AR transaction and the owning IReceiptDetails collection. Most properties only store
' values. The ReceiptAmount setter does the real work: it rounds the new amount to the receipt's
' currency, writes a negated payment with base and actual amounts onto the transaction, and
' adjusts the receipt's totals by the change. FarReceipt, FarTxn and Container must therefore be
' set before ReceiptAmount is assigned. SetReceiptInfo and Dispose bypass that logic.
Imports CALNENIX.API.Core
Imports CALNENIX.API

Namespace AccountingInfo
<Serializable()>
<ComponentModel.ListBindable(True)>
<ComponentModel.Bindable(True)>
<ComponentModel.ToolboxItem(False)>
Public Class ReceiptDetail
    Implements IReceiptDetail

    Dim _OrderNumber As String
    Dim _OrderLineNumber As Integer
    Dim _FarTxnNumber As Integer
    Dim _ProductDescription As String
    Dim _ShipToName As String
    Dim _LineStatus As String
    Dim _BilledAmount As Decimal
    Dim _ReceiptAmount As Decimal
    Dim _BalanceAmount As Decimal
    Dim _FarTxn As CALNENIX.API.AccountingInfo.IARTransaction
    Dim _FarReceipt As CALNENIX.API.AccountingInfo.IARReceipt
    Dim _Container As IReceiptDetails
    Dim _VoucherNumber As String
    Dim _InvoiceNumber As String
    Dim _Writeoff As Decimal
    ''' <summary>
    ''' An untouched detail reports Long.MinValue, not zero, as its product id.
    ''' </summary>
    Dim _ProductId As Long = Long.MinValue
    Dim _CCBillingDescription As String
    Dim _CCPhoneBillingDescription As String
    Dim _CCURLBillingDescription As String
    Dim _CCCityBillingDescription As String
    Dim _Application As String

    Public Property OrderNumber As String Implements IReceiptDetail.OrderNumber
        Get
            Return _OrderNumber
        End Get
        Set(ByVal Value As String)
            _OrderNumber = Value
        End Set
    End Property
    Public Property VoucherNumber As String Implements IReceiptDetail.VoucherNumber
        Get
            Return _VoucherNumber
        End Get
        Set(ByVal Value As String)
            _VoucherNumber = Value
        End Set
    End Property

    Public Property Writeoff As Decimal Implements Core.IReceiptDetail.Writeoff
        Get
            Return _Writeoff
        End Get
        Set(ByVal value As Decimal)
            _Writeoff = value
        End Set
    End Property

    Public Property OrderLineNumber As Integer Implements IReceiptDetail.OrderLineNumber
        'The ReceiptDetail will be set to the order line number of the FarOrderBill
        Get
            Return _OrderLineNumber
        End Get
        Set(ByVal Value As Integer)
            _OrderLineNumber = Value
        End Set
    End Property

    Public Property FarTxnNumber As Integer Implements IReceiptDetail.FarTxnNumber
        Get
            Return _FarTxnNumber
        End Get
        Set(ByVal Value As Integer)
            _FarTxnNumber = Value
        End Set
    End Property

    Public Property ProductDescription As String Implements IReceiptDetail.ProductDescription
        Get
            Return _ProductDescription
        End Get
        Set(ByVal Value As String)
            _ProductDescription = Value
        End Set
    End Property

    Public Property ProductId As Long Implements Core.IReceiptDetail.ProductId
        Get
            Return _ProductId
        End Get
        Set(ByVal Value As Long)
            _ProductId = Value
        End Set
    End Property

    Public Property ShipToName As String Implements IReceiptDetail.ShipToName
        Get
            Return _ShipToName
        End Get
        Set(ByVal Value As String)
            _ShipToName = Value
        End Set
    End Property

    Public Property LineStatus As String Implements IReceiptDetail.LineStatus
        Get
            Return _LineStatus
        End Get
        Set(ByVal Value As String)
            _LineStatus = Value
        End Set
    End Property

    Public Property ReceiptAmount As Decimal Implements IReceiptDetail.ReceiptAmount
        Get
            Return _ReceiptAmount
        End Get
        Set(ByVal Value As Decimal)
            ' The difference is taken against the old value before it is overwritten, and it is
            ' based on the unrounded input, so the receipt totals below move only by the change;
            ' going from 100 to 150 gives 50.
            Dim AmountDiff As Decimal = Value - _ReceiptAmount
            _ReceiptAmount = Value
            ' The amount is rounded with the receipt's currency code, formatted to two decimals,
            ' and converted back to Decimal when assigned to the field.
            _ReceiptAmount = Format(Common.Currency.Round(_ReceiptAmount, CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode), "#,###0.00")
            ' The transaction records the payment as the negative of the receipt amount; a receipt
            ' amount of 150 gives a PaymentAmount of -150.
            With CType(FarTxn, CALNENIX.API.AccountingInfo.IARTransaction)
                .PaymentAmount = _ReceiptAmount * -1
                ' The base amount divides the payment by the transaction's own Xrate when its
                ' currency matches the receipt's, otherwise by the receipt's Xrate; -150 with a
                ' rate of 1.5 gives -100, rounded in the base currency.
                If .ActualCurrencyCode = CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode Then
                    .BaseAmount = Format(Common.Currency.Round((.PaymentAmount / .Xrate), BaseCurrency), "#,###0.00")
                Else
                    .BaseAmount = Format(Common.Currency.Round((.PaymentAmount / CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).Xrate), BaseCurrency), "#,###0.00")
                End If
                'Revert Base and Actual amounts if the Far Transaction currencycode is equal to BaseCurrency
                'Condition added to fix TS-33502
                If .ActualCurrencyCode = BaseCurrency Then
                    ' For a base-currency transaction, the actual amount repeats the base amount's
                    ' division, rounded with the transaction's currency, so the two come out the
                    ' same.
                    If .ActualCurrencyCode = CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode Then
                        .ActualAmount = Format(Common.Currency.Round((.PaymentAmount / .Xrate), .ActualCurrencyCode), "#,###0.00")
                    Else
                        .ActualAmount = Format(Common.Currency.Round((.PaymentAmount / CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).Xrate), .ActualCurrencyCode), "#,###0.00")
                    End If
                Else
                    ' When the currencies match, the actual amount is simply the negated receipt
                    ' amount. Otherwise it is converted back from base by multiplying by the
                    ' transaction's Xrate; a base of -100 at rate 1.2 gives -120.
                    If .ActualCurrencyCode = CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode Then
                        .ActualAmount = Format(Common.Currency.Round(_ReceiptAmount * -1, .ActualCurrencyCode), "#,###0.00")
                    Else
                        .ActualAmount = Format(Common.Currency.Round((.BaseAmount * .Xrate), .ActualCurrencyCode), "#,###0.00")
                    End If
                End If
            End With
            ' While the receipt is still new, both deposit totals grow by the change and the
            ' unapplied amount shrinks by it. The base deposit uses the receipt's Xrate; a change
            ' of 50 at rate 2 adds 25.
            If CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).ObjectState = CALNENIX.Enumerations.BusinessObjectState.New Then
                CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).ActualDepositAmount += Format(Common.Currency.Round(AmountDiff, CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode), "#,###0.00")
                CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).BaseDepositAmount += Format(Common.Currency.Round((AmountDiff / CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).Xrate), BaseCurrency), "#,###0.00")
                CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).UnappliedAmount -= Format(Common.Currency.Round(AmountDiff, CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode), "#,###0.00")
            ElseIf [Global].GlobalPlaceholder.Fetch("PaymentApplication") = "FAR010" Then
                CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).UnappliedAmount -= Format(Common.Currency.Round(AmountDiff, CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).CurrencyCode), "#,###0.00")
                CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).PaymentAmount = CType(FarReceipt, CALNENIX.API.AccountingInfo.IARReceipt).UnappliedAmount
            End If
        End Set
    End Property

    Public Property BilledAmount As Decimal Implements IReceiptDetail.BilledAmount
        Get
            Return _BilledAmount
        End Get
        Set(ByVal Value As Decimal)
            _BilledAmount = Value
        End Set
    End Property

    Public Property BalanceAmount As Decimal Implements IReceiptDetail.BalanceAmount
        Get
            Return _BalanceAmount
        End Get
        Set(ByVal Value As Decimal)
            _BalanceAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' The receipt is stored as IARReceipt but exposed as BusinessObject. The setter casts, so a
    ''' value that is not an IARReceipt raises a cast error on assignment instead of later inside
    ''' ReceiptAmount.
    ''' </summary>
    Public Property FarReceipt As BusinessObject Implements IReceiptDetail.FarReceipt
        Get
            Return CType(_FarReceipt, BusinessObject)
        End Get
        Set(ByVal Value As BusinessObject)
            _FarReceipt = CType(Value, CALNENIX.API.AccountingInfo.IARReceipt)
        End Set
    End Property

    ''' <summary>
    ''' Works the same way as FarReceipt, casting to and from IARTransaction.
    ''' </summary>
    Public Property FarTxn As BusinessObject Implements IReceiptDetail.FarTxn
        Get
            Return CType(_FarTxn, BusinessObject)
        End Get
        Set(ByVal Value As BusinessObject)
            _FarTxn = CType(Value, CALNENIX.API.AccountingInfo.IARTransaction)
        End Set
    End Property

    ''' <summary>
    ''' Writes the field directly, with no rounding and no change to the transaction or receipt, so
    ''' it works before FarReceipt, FarTxn or Container are set.
    ''' </summary>
    Public Sub SetReceiptInfo(ByVal Amount As Decimal) Implements IReceiptDetail.SetReceiptInfo
        _ReceiptAmount = Amount
    End Sub

    Public Property Container As IReceiptDetails Implements IReceiptDetail.Container
        Get
            Return _Container
        End Get
        Set(value As IReceiptDetails)
            _Container = value
        End Set
    End Property

    ''' <summary>
    ''' The organization's currency is looked up again on every read, using Container's business
    ''' context OrgId. Reading it without a container fails, and this happens inside the
    ''' ReceiptAmount setter.
    ''' </summary>
    Private ReadOnly Property BaseCurrency As String
        Get
            Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Container.BusinessContext.OrgId).CurrencyCodeString
        End Get
    End Property

#Region "ART-341 AR & AP Vouchers"
    Public Property InvoiceNumber As String Implements IReceiptDetail.InvoiceNumber
        Get
            Return _InvoiceNumber
        End Get
        Set(ByVal Value As String)
            _InvoiceNumber = Value
        End Set
    End Property
#End Region

#Region "TS-40995 || ART-1081: Receipt Service || return Transaction Application in Payment response from AR module"
    ''' <summary>
    ''' Plain storage; nothing in this class reads or derives it.
    ''' </summary>
    Public Property Application As String Implements IReceiptDetail.Application
        Get
            Return _Application
        End Get
        Set(ByVal Value As String)
            _Application = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' This and the three card billing descriptions below are plain storage with no checks.
    ''' </summary>
    Public Property CCBillingDescription As String Implements IReceiptDetail.CCBillingDescription
        Get
            Return _CCBillingDescription
        End Get
        Set(ByVal Value As String)
            _CCBillingDescription = Value
        End Set
    End Property
    Public Property CCPhoneBillingDescription As String Implements IReceiptDetail.CCPhoneBillingDescription
        Get
            Return _CCPhoneBillingDescription
        End Get
        Set(ByVal Value As String)
            _CCPhoneBillingDescription = Value
        End Set
    End Property
    Public Property CCURLBillingDescription As String Implements IReceiptDetail.CCURLBillingDescription
        Get
            Return _CCURLBillingDescription
        End Get
        Set(ByVal Value As String)
            _CCURLBillingDescription = Value
        End Set
    End Property
    Public Property CCCityBillingDescription As String Implements IReceiptDetail.CCCityBillingDescription
        Get
            Return _CCCityBillingDescription
        End Get
        Set(ByVal Value As String)
            _CCCityBillingDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Lets go of the receipt, transaction and container; ReceiptDetails.Dispose calls it for
    ''' each item.
    ''' </summary>
    Public Sub Dispose()
        ' Stored amounts and identifiers stay readable after this, but assigning ReceiptAmount
        ' then fails because it needs all three references.
        _FarTxn = Nothing
        _FarReceipt = Nothing
        _Container = Nothing
    End Sub
End Class
End Namespace
