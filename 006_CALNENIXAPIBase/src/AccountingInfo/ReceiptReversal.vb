' Holds one row of a receipt-reversal listing: the order and line it concerns, display text for
' ship-to name, product and status, four amounts, and links to the AR transaction and its parent
' receipt. ReceiptReversals.FillInformation creates each row, sets every value and works out the
' amounts. The class itself only stores them; its setters do no checks and raise no change
' notices.
Imports CALNENIX.Common
Imports CALNENIX.Enumerations
Imports CALNENIX.Exceptions
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Namespace AccountingInfo
    ''' <summary>
    ''' Because the class is Serializable, the objects held in _FarTxn and _FarReceipt belong to its
    ''' serialized graph, so they must be serializable themselves for serialization to succeed.
    ''' </summary>
    <Serializable(), Bindable(True), ToolboxItem(False), ListBindable(True)>
    Public Class ReceiptReversal
        Implements IReceiptReversal
        Private _OrderNumber As String
        Private _OrderLineNumber As Integer
        ''' <summary>
        ''' Filled from the source transaction's ARTransactionNumber.
        ''' </summary>
        Private _FarTxnNumber As Integer
        Private _ProductDescription As String
        Private _ShipToName As String
        Private _LineStatus As String
        ''' <summary>
        ''' Only FillInformation relates the four amounts: it sets BalanceAmount to BilledAmount
        ''' minus ThisReceiptAmount and OtherReceiptAmount. For billed 100.00, this receipt 60.00
        ''' and others 25.00, the balance is 15.00. Changing one amount later does not recompute the
        ''' balance.
        ''' </summary>
        Private _BilledAmount As Decimal
        Private _ThisReceiptAmount As Decimal
        Private _OtherReceiptAmount As Decimal
        Private _BalanceAmount As Decimal
        ''' <summary>
        ''' Stored under the AR interfaces while the properties expose Core.BusinessObject, so each
        ''' setter converts its value on the way in.
        ''' </summary>
        Private _FarTxn As API.AccountingInfo.IARTransaction
        Private _FarReceipt As API.AccountingInfo.IARReceipt
        ''' <summary>
        ''' Stays Nothing unless the source transaction carries a voucher number above zero.
        ''' </summary>
        Private _VoucherNumber As String
        Public Property OrderNumber As String Implements Core.IReceiptReversal.OrderNumber
            Get
                Return _OrderNumber
            End Get
            Set(Value As String)
                _OrderNumber = Value
            End Set
        End Property

        Public Property VoucherNumber As String Implements Core.IReceiptReversal.VoucherNumber
            Get
                Return _VoucherNumber
            End Get
            Set(Value As String)
                _VoucherNumber = Value
            End Set
        End Property

        Public Property OrderLineNumber As Integer Implements Core.IReceiptReversal.OrderLineNumber
            Get
                Return _OrderLineNumber
            End Get
            Set(Value As Integer)
                _OrderLineNumber = Value
            End Set
        End Property

        Public Property FarTxnNumber As Integer Implements Core.IReceiptReversal.FarTxnNumber
            Get
                Return _FarTxnNumber
            End Get
            Set(Value As Integer)
                _FarTxnNumber = Value
            End Set
        End Property

        Public Property ProductDescription As String Implements Core.IReceiptReversal.ProductDescription
            Get
                Return _ProductDescription
            End Get
            Set(Value As String)
                _ProductDescription = Value
            End Set
        End Property

        Public Property ShipToName As String Implements Core.IReceiptReversal.ShipToName
            Get
                Return _ShipToName
            End Get
            Set(Value As String)
                _ShipToName = Value
            End Set
        End Property

        Public Property LineStatus As String Implements Core.IReceiptReversal.LineStatus
            Get
                Return _LineStatus
            End Get
            Set(Value As String)
                _LineStatus = Value
            End Set
        End Property

        Public Property ThisReceiptAmount As Decimal Implements Core.IReceiptReversal.ThisReceiptAmount
            Get
                Return _ThisReceiptAmount
            End Get
            Set(Value As Decimal)
                _ThisReceiptAmount = Value
            End Set
        End Property

        Public Property OtherReceiptAmount As Decimal Implements Core.IReceiptReversal.OtherReceiptAmount
            Get
                Return _OtherReceiptAmount
            End Get
            Set(Value As Decimal)
                _OtherReceiptAmount = Value
            End Set
        End Property
        Public Property BilledAmount As Decimal Implements Core.IReceiptReversal.BilledAmount
            Get
                Return _BilledAmount
            End Get
            Set(Value As Decimal)
                _BilledAmount = Value
            End Set
        End Property
        Public Property BalanceAmount As Decimal Implements Core.IReceiptReversal.BalanceAmount
            Get
                Return _BalanceAmount
            End Get
            Set(Value As Decimal)
                _BalanceAmount = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter converts the given BusinessObject to IARReceipt, so a value that does not
        ''' implement it raises InvalidCastException at assignment. FillInformation casts it back to
        ''' IARReceipt to read the currency code used for rounding.
        ''' </summary>
        Public Property FarReceipt As Core.BusinessObject Implements Core.IReceiptReversal.FarReceipt
            Get
                Return _FarReceipt
            End Get
            Set(Value As Core.BusinessObject)
                _FarReceipt = Value
            End Set
        End Property

        ''' <summary>
        ''' Holds the AR transaction the row was built from; its setter converts to IARTransaction
        ''' the same way FarReceipt does.
        ''' </summary>
        Public Property FarTxn As Core.BusinessObject Implements Core.IReceiptReversal.FarTxn
            Get
                Return _FarTxn
            End Get
            Set(Value As Core.BusinessObject)
                _FarTxn = Value
            End Set
        End Property
    End Class
End Namespace
