' Holds product selections as plain serializable data. A SelectedProduct pairs one main
' ProductDetails with a list of sub-products. Each ProductDetails carries the product ID, rate
' structure, rate code, order number and line, name and price, with no logic beyond get and set.
Namespace WebInfo
    <Serializable()>
    Public Class SelectedProduct
        Public MainProduct As ProductDetails
        Public SubProducts As List(Of ProductDetails)
        Public Sub New()
            ' The list is created up front so callers can add sub-products at once; MainProduct
            ' stays Nothing until it is assigned.
            SubProducts = New List(Of ProductDetails)
        End Sub
    End Class
    ''' <summary>
    ''' Marked Serializable like SelectedProduct, which holds these objects, so both can be
    ''' serialized together.
    ''' </summary>
    <Serializable()>
    Public Class ProductDetails
        'To hold Product Information such as id,RS(RateStructure),RC(RateCode),OrderNo,OLNO,ProductName and Price.
        Private _ProductID As Long
        Private _RateCode As String
        Private _RateStructure As String
        Private _OrderNo As String
        Private _OrderLineNo As Integer
        Private _ProductName As String
        ''' <summary>
        ''' The price is kept as text, so nothing here parses, rounds or formats it.
        ''' </summary>
        Private _ProductPrice As String
        ''' <summary>
        ''' Leaves every value at its default: the ID and line number are 0 and the strings are
        ''' Nothing.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' The parameters put RateStructure before RateCode, the reverse of the field order, so
        ''' positional callers must follow this signature. Each value goes through its property
        ''' setter.
        ''' </summary>
        Public Sub New(ProductID As Long, RateStructure As String, RateCode As String, OrderNo As String, OrderLineNo As Integer, ProductName As String, ProductPrice As String)
            Me.ProductID = ProductID
            Me.RateStructure = RateStructure
            Me.RateCode = RateCode
            Me.OrderNo = OrderNo
            Me.OrderLineNo = OrderLineNo
            Me.ProductName = ProductName
            Me.ProductPrice = ProductPrice
        End Sub
        Public Property ProductID() As Long
            Get
                Return _ProductID
            End Get
            Set(value As Long)
                _ProductID = value
            End Set
        End Property
        Public Property RateCode() As String
            Get
                Return _RateCode
            End Get
            Set(value As String)
                _RateCode = value
            End Set
        End Property
        Public Property RateStructure() As String
            Get
                Return _RateStructure
            End Get
            Set(value As String)
                _RateStructure = value
            End Set
        End Property
        Public Property OrderNo() As String
            Get
                Return _OrderNo
            End Get
            Set(value As String)
                _OrderNo = value
            End Set
        End Property
        Public Property OrderLineNo() As Integer
            Get
                Return _OrderLineNo
            End Get
            Set(value As Integer)
                _OrderLineNo = value
            End Set
        End Property
        Public Property ProductName() As String
            Get
                Return _ProductName
            End Get
            Set(value As String)
                _ProductName = value
            End Set
        End Property
        Public Property ProductPrice() As String
            Get
                Return _ProductPrice
            End Get
            Set(value As String)
                _ProductPrice = value
            End Set
        End Property

    End Class
End Namespace
