' Holds the values of one discount, whether for an order line or for the whole order, as a plain
' settable record behind IDiscount. Each property reads and writes its own field with no checks or
' side effects. The percentage and amount are held in floating-point fields but exposed as
' Decimal, so values pass through a conversion on every set and every read.
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace OrderInfo
    <Serializable(), Bindable(True), ListBindable(True)>
    Public Class QualifiedDiscount
        Implements CALNENIX.API.Core.IDiscount

        ''' <summary>
        ''' The fields start at their type defaults, since the constructor assigns nothing: strings
        ''' are Nothing, numbers are 0 and flags are False.
        ''' </summary>
        Private _LineNumber As Integer
        Private _DiscountID As String
        Private _DiscountDescr As String
        ''' <summary>
        ''' Stored as Single, so a Decimal set here keeps only about seven significant digits; for
        ''' example, 12.345678 reads back as 12.34568.
        ''' </summary>
        Private _DiscountPercentage As Single
        ''' <summary>
        ''' Stored as Double, so a Decimal with more than about fifteen significant digits reads
        ''' back rounded.
        ''' </summary>
        Private _DiscountAmount As Double
        Private _IsOrderLevelDiscount As Boolean
        Private _IsManualOverride As Boolean
        Private _IsQualified As Boolean
        Private _LineQuantity As Integer
        Private _OrderQuantity As Integer
        Private _QuantityFrom As Integer
        Private _QuantityTo As Integer

        ''' <summary>
        ''' Leaves every field at its default until a property is assigned.
        ''' </summary>
        Public Sub New()
            ' Default instantiation
        End Sub

        Public Property LineNumber As Integer Implements IDiscount.LineNumber
            Get
                Return _LineNumber
            End Get
            Set(value As Integer)
                _LineNumber = value
            End Set
        End Property

        Public Property DiscountID As String Implements IDiscount.DiscountID
            Get
                Return _DiscountID
            End Get
            Set(value As String)
                _DiscountID = value
            End Set
        End Property


        Public Property DiscountDescription As String Implements IDiscount.DiscountDescription
            Get
                Return _DiscountDescr
            End Get
            Set(value As String)
                _DiscountDescr = value
            End Set
        End Property

        Public Property DiscountPercentage As Decimal Implements IDiscount.DiscountPercentage
            Get
                ' CDec turns the Single back into a Decimal on each read, which is where rounding
                ' from the setter shows.
                Return CDec(_DiscountPercentage)
            End Get
            Set(value As Decimal)
                ' The Decimal value is narrowed implicitly to Single here.
                _DiscountPercentage = value
            End Set
        End Property

        Public Property DiscountAmount As Decimal Implements IDiscount.DiscountAmount
            Get
                Return CDec(_DiscountAmount)
            End Get
            Set(value As Decimal)
                ' The Decimal value is narrowed implicitly to Double here.
                _DiscountAmount = value
            End Set
        End Property

        ''' <summary>
        ''' A stored flag only; nothing in this class links it to LineNumber.
        ''' </summary>
        Public Property IsOrderLevelDiscount As Boolean Implements IDiscount.IsOrderLevelDiscount
            Get
                Return _IsOrderLevelDiscount
            End Get
            Set(value As Boolean)
                _IsOrderLevelDiscount = value
            End Set
        End Property


        Public Property IsManualOverride As Boolean Implements IDiscount.IsManualOverride
            Get
                Return _IsManualOverride
            End Get
            Set(value As Boolean)
                _IsManualOverride = value
            End Set
        End Property

#Region "Customer Group Discounts"

        ''' <summary>
        ''' These qualification and quantity members are Protected Friend; other callers reach them
        ''' through IDiscount.
        ''' </summary>
        Protected Friend Property IsQualified As Boolean Implements IDiscount.IsQualified
            Get
                Return _IsQualified
            End Get
            Set(value As Boolean)
                _IsQualified = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given, with no range check and no comparison to OrderQuantity.
        ''' </summary>
        Protected Friend Property LineQuantity As Integer Implements IDiscount.LineQuantity
            Get
                Return _LineQuantity
            End Get
            Set(value As Integer)
                _LineQuantity = value
            End Set
        End Property

        Protected Friend Property OrderQuantity As Integer Implements IDiscount.OrderQuantity
            Get
                Return _OrderQuantity
            End Get
            Set(value As Integer)
                _OrderQuantity = value
            End Set
        End Property

        ''' <summary>
        ''' QuantityFrom and QuantityTo are stored as given; this class never compares them with
        ''' each other or with any quantity.
        ''' </summary>
        Protected Friend Property QuantityFrom As Integer Implements IDiscount.QuantityFrom
            Get
                Return _QuantityFrom
            End Get
            Set(value As Integer)
                _QuantityFrom = value
            End Set
        End Property

        Protected Friend Property QuantityTo As Integer Implements IDiscount.QuantityTo
            Get
                Return _QuantityTo
            End Get
            Set(value As Integer)
                _QuantityTo = value
            End Set
        End Property

#End Region


    End Class
End Namespace
