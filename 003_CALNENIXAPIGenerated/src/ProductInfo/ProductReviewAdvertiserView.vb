' Exposes one row of a product review advertiser view as a read-only business object covering
' product and order details, subscriber and balance figures, and advertising fields. Each property
' fetches its value by column name through the inherited Getter, and the class declares no setters
' or fields of its own. The constructors hand a container, row, schema or serialization state
' straight to BusinessObject. ContainerType links the object to ProductReviewAdvertiserViewList,
' and PropertyDescriptors gives binding code the bindable properties in a fixed display order.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core
Imports CALNENIX.API.ProductInfo


Namespace ProductInfo

    ''' <summary>
    '''Product Review Advertiser View
    ''' </summary>
    <Serializable()> _
    <Description("Product Review Advertiser View")> _
    Public Class ProductReviewAdvertiserView
        Inherits BusinessObject
        Implements IProductReviewAdvertiserView

#Region "Construction"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection with no data row yet, so the base receives Nothing
        ''' for the row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Attaches the object to a collection and to the DataRow that the Getter calls read from.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, without a container or row.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' Has the signature that .NET deserialization of ISerializable types calls; the stored
        ''' state is passed unchanged to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        ''' <summary>
        ''' Names the list type that holds these objects; renaming or replacing
        ''' ProductReviewAdvertiserViewList means changing this return value too.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(ProductReviewAdvertiserViewList)
            End Get
        End Property

        ''' <summary>
        ''' Every getter below passes a literal column name to Getter, so a renamed column breaks
        ''' the read at run time, not at compile time. The same name must also stay in the
        ''' PropertyDescriptors array to keep its place in the order.
        ''' </summary>
        <Category("Product and Order")>
        Public Overridable ReadOnly Property ProductId As Long Implements IProductReviewAdvertiserView.ProductId
            Get
                Return Me.Getter(Of Long)("ProductId")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property ProductCode As String Implements IProductReviewAdvertiserView.ProductCode
            Get
                Return Me.Getter(Of String)("ProductCode")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property ShortName As String Implements IProductReviewAdvertiserView.ShortName
            Get
                Return Me.Getter(Of String)("ShortName")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property MasterProductFlag As Boolean Implements IProductReviewAdvertiserView.MasterProductFlag
            Get
                Return Me.Getter(Of Boolean)("MasterProductFlag")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property OrderNumber As String Implements IProductReviewAdvertiserView.OrderNumber
            Get
                Return Me.Getter(Of String)("OrderNumber")
            End Get
        End Property

        ''' <summary>
        ''' OrderLineNumber is read as Decimal while OrderNumber and OrderNoLineNumber are strings,
        ''' so each Getter type argument must match what the column actually holds.
        ''' </summary>
        <Category("Product and Order")>
        Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements IProductReviewAdvertiserView.OrderLineNumber
            Get
                Return Me.Getter(Of Decimal)("OrderLineNumber")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property LineStatusCode As ICode Implements IProductReviewAdvertiserView.LineStatusCode
            Get
                ' Returns the status as an ICode object through the interface;
                ' LineStatusCodeString below reads the same column as plain text.
                Return Me.Getter(Of ICode)("LineStatusCode")
            End Get
        End Property

        ''' <summary>
        ''' This property reads LineStatusCode again but as String, with True passed as Getter's
        ''' second argument. It is not Overridable, has no Category and is not part of
        ''' IProductReviewAdvertiserView, so the interface-based descriptor lookup in
        ''' PropertyDescriptors does not include it.
        ''' </summary>
        Public Readonly Property LineStatusCodeString As String
            Get
                Return Me.Getter(Of String)("LineStatusCode", True)
            End Get
        End Property


        <Category("Product and Order")>
        Public Overridable ReadOnly Property OrderDate As Date Implements IProductReviewAdvertiserView.OrderDate
            Get
                Return Me.Getter(Of Date)("OrderDate")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property OrderNoLineNumber As String Implements IProductReviewAdvertiserView.OrderNoLineNumber
            Get
                Return Me.Getter(Of String)("OrderNoLineNumber")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property InvoiceNumber As String Implements IProductReviewAdvertiserView.InvoiceNumber
            Get
                Return Me.Getter(Of String)("InvoiceNumber")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property OrderQuantity As Long Implements IProductReviewAdvertiserView.OrderQuantity
            Get
                Return Me.Getter(Of Long)("OrderQuantity")
            End Get
        End Property

        <Category("Product and Order")>
        Public Overridable ReadOnly Property BaseTotalAmount As Decimal Implements IProductReviewAdvertiserView.BaseTotalAmount
            Get
                Return Me.Getter(Of Decimal)("BaseTotalAmount")
            End Get
        End Property

        <Category("Subscribers")>
        Public Overridable ReadOnly Property MasterCustomerId As String Implements IProductReviewAdvertiserView.MasterCustomerId
            Get
                Return Me.Getter(Of String)("MasterCustomerId")
            End Get
        End Property

        ''' <summary>
        ''' SubCustomerId is an Integer, unlike the Long product ids, so the Getter type argument
        ''' must match that column.
        ''' </summary>
        <Category("Subscribers")>
        Public Overridable ReadOnly Property SubCustomerId As Integer Implements IProductReviewAdvertiserView.SubCustomerId
            Get
                Return Me.Getter(Of Integer)("SubCustomerId")
            End Get
        End Property

        <Category("Subscribers")>
        Public Overridable ReadOnly Property LastFirstName As String Implements IProductReviewAdvertiserView.LastFirstName
            Get
                Return Me.Getter(Of String)("LastFirstName")
            End Get
        End Property

        <Category("Subscribers")>
        Public Overridable ReadOnly Property LabelName As String Implements IProductReviewAdvertiserView.LabelName
            Get
                Return Me.Getter(Of String)("LabelName")
            End Get
        End Property

        <Category("Subscribers")>
        Public Overridable ReadOnly Property TotalPaid As Decimal Implements IProductReviewAdvertiserView.TotalPaid
            Get
                Return Me.Getter(Of Decimal)("TotalPaid")
            End Get
        End Property

        <Category("Subscribers")>
        Public Overridable ReadOnly Property Balance As Decimal Implements IProductReviewAdvertiserView.Balance
            Get
                Return Me.Getter(Of Decimal)("Balance")
            End Get
        End Property

        <Category("Advertising")>
        Public Overridable ReadOnly Property AdvertisingProductId As Long Implements IProductReviewAdvertiserView.AdvertisingProductId
            Get
                Return Me.Getter(Of Long)("AdvertisingProductId")
            End Get
        End Property

        <Category("Advertising")>
        Public Overridable ReadOnly Property MediaCode As String Implements IProductReviewAdvertiserView.MediaCode
            Get
                Return Me.Getter(Of String)("MediaCode")
            End Get
        End Property

        <Category("Advertising")>
        Public Overridable ReadOnly Property SearchName As String Implements IProductReviewAdvertiserView.SearchName
            Get
                Return Me.Getter(Of String)("SearchName")
            End Get
        End Property

#End Region

#Region "GetPropertyDescriptors override"

        ''' <summary>
        ''' Shared Shadows hides the base class's shared PropertyDescriptors, so callers must name
        ''' this class to get this ordering. The function takes all properties marked
        ''' Bindable(True), then orders them by the names in All.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' In VB, All(20) declares upper bound 20, which gives 21 slots for indexes 0 through
            ' 20. Adding a property means raising the bound and appending its name, or the new
            ' property loses its fixed place.
            Dim All(20) As String
            All(0) = "ProductId"
            All(1) = "ProductCode"
            All(2) = "ShortName"
            All(3) = "MasterProductFlag"
            All(4) = "OrderNumber"
            All(5) = "OrderLineNumber"
            All(6) = "LineStatusCode"
            All(7) = "OrderDate"
            All(8) = "OrderNoLineNumber"
            All(9) = "InvoiceNumber"
            All(10) = "OrderQuantity"
            All(11) = "BaseTotalAmount"
            All(12) = "MasterCustomerId"
            All(13) = "SubCustomerId"
            All(14) = "LastFirstName"
            All(15) = "LabelName"
            All(16) = "TotalPaid"
            All(17) = "Balance"
            All(18) = "AdvertisingProductId"
            All(19) = "MediaCode"
            All(20) = "SearchName"
            ' A one-element attribute array that acts as a filter, so only properties with
            ' BindableAttribute(True) are returned.
            Dim atts(0) As System.Attribute
            atts(0) = New System.ComponentModel.BindableAttribute(True)
            ' Descriptors are read from the type that App.GetAPITypeForInterface returns for the
            ' interface, not from this class directly, and App.TypeCache may return a cached
            ' result.
            Dim pds As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductReviewAdvertiserView)), atts)
            ' PropertyDescriptorCollection.Sort(String()) returns a new collection with the named
            ' properties first, in array order (ProductId at 0 through SearchName at 20). Any
            ' other properties follow in alphabetical order.
            Return pds.Sort(All)
        End Function

#End Region


    End Class
    
End Namespace
