' Holds one order line's shipping amount and shipping surcharge amount, each as a base and an
' actual figure, in a serializable object that the constructor fills and plain properties read or
' replace.
Namespace OrderInfo
''' <summary>
''' Serializable lets the runtime serialize all six private fields; the two binding attributes mark
''' the class for data binding to lists and controls.
''' </summary>
<Serializable()> _
<System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class ShippingCharge
    Private _OrderNumber As String
    Private _OrderLineNumber As Integer
    ''' <summary>
    ''' Decimal keeps money exact in base ten, so 0.10 plus 0.20 is exactly 0.30, which Double would
    ''' not give.
    ''' </summary>
    Private _BaseShippingAmount As Decimal
    Private _ActualShippingAmount As Decimal
    Private _BaseShippingSurchargeAmount As Decimal
    Private _ActualShippingSurchargeAmount As Decimal

    ''' <summary>
    ''' Assigns through the properties rather than the fields, so the setters are the one path by
    ''' which values enter; nothing is checked, so Nothing, zero or negative amounts are stored as
    ''' given.
    ''' </summary>
    Public Sub New(pOrderNo As String, pOrderLineNo As Integer, pBaseShippingAmount As Decimal, pActualShippingAmount As Decimal, pBaseShippingSurchargeAmount As Decimal, pActualShippingSurchargeAmount As Decimal)
        OrderNumber = pOrderNo
        OrderLineNumber = pOrderLineNo
        BaseShippingAmount = pBaseShippingAmount
        ActualShippingAmount = pActualShippingAmount
        BaseShippingSurchargeAmount = pBaseShippingSurchargeAmount
        ActualShippingSurchargeAmount = pActualShippingSurchargeAmount
    End Sub

    ''' <summary>
    ''' Each property's getter and setter only read or write its backing field, with no trimming,
    ''' rounding or range checks.
    ''' </summary>
    Public Property OrderNumber() As String
        Get
            Return Me._OrderNumber
        End Get
        Set(ByVal Value As String)
            Me._OrderNumber = Value
        End Set
    End Property
    Public Property OrderLineNumber() As Integer
        Get
            Return Me._OrderLineNumber
        End Get
        Set(ByVal Value As Integer)
            Me._OrderLineNumber = Value
        End Set
    End Property
    Public Property BaseShippingAmount() As Decimal
        Get
            Return Me._BaseShippingAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._BaseShippingAmount = Value
        End Set
    End Property
    Public Property ActualShippingAmount() As Decimal
        Get
            Return Me._ActualShippingAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._ActualShippingAmount = Value
        End Set
    End Property
    Public Property BaseShippingSurchargeAmount() As Decimal
        Get
            Return Me._BaseShippingSurchargeAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._BaseShippingSurchargeAmount = Value
        End Set
    End Property
    Public Property ActualShippingSurchargeAmount() As Decimal
        Get
            Return Me._ActualShippingSurchargeAmount
        End Get
        Set(ByVal Value As Decimal)
            Me._ActualShippingSurchargeAmount = Value
        End Set
    End Property
End Class
End Namespace
