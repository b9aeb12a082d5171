' Represents one row of the product star rating view as a read-only business object. Each of its
' seven properties reads a value by name through the inherited Getter and converts it with CLng,
' CInt, CStr or CDate. The constructors all forward to the base class, and the serialization
' overload supports the Serializable attribute. ContainerType ties the item to its list class,
' which defines the columns. The shared PropertyDescriptors gives data binding the columns in a
' fixed order.
Imports System.ComponentModel

Namespace ProductInfo
    ''' <summary>
    ''' Product Star Rating Appropriate View
    ''' </summary>
    <Serializable(), Description("Product Star Rating Appropriate View")> _
    Public Class ProductStarRatingAppropriateView
        Inherits API.Core.BusinessObject
        Implements API.ProductInfo.IProductStarRatingAppropriateView

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Schema/Database Properties "

        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                ' The list class named here supplies the schema, including PRODUCT_STAR_RATING_ID
                ' as the key column.
                Return GetType(API.Generated.ProductInfo.ProductStarRatingAppropriateViewList)
            End Get
        End Property

#End Region

#Region " Properties "

        <Browsable(True)> _
        Public Overridable ReadOnly Property ProductStarRatingId() As Long Implements API.ProductInfo.IProductStarRatingAppropriateView.ProductStarRatingId
            Get
                ' Getter is keyed by the schema's property Name, not the database column name, so
                ' both spellings must stay in step.
                Return CLng(Getter("ProductStarRatingId"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property ProductId() As Long Implements API.ProductInfo.IProductStarRatingAppropriateView.ProductId
            Get
                Return CLng(Getter("ProductId"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property StarRating() As Integer Implements API.ProductInfo.IProductStarRatingAppropriateView.StarRating
            Get
                ' The list schema allows values between -9 and 9 for this column.
                Return CInt(Getter("StarRating"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property ReviewerName() As String Implements API.ProductInfo.IProductStarRatingAppropriateView.ReviewerName
            Get
                ' ReviewerName is the only string column the list schema does not mark as
                ' required.
                Return CStr(Getter("ReviewerName"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property ReviewDate() As DateTime Implements API.ProductInfo.IProductStarRatingAppropriateView.ReviewDate
            Get
                ' CDate converts the stored value to a DateTime; the schema sets no range for it.
                Return CDate(Getter("ReviewDate"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property Comments() As String Implements API.ProductInfo.IProductStarRatingAppropriateView.Comments
            Get
                Return CStr(Getter("Comments"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property RatingTitle() As String Implements API.ProductInfo.IProductStarRatingAppropriateView.RatingTitle
            Get
                Return CStr(Getter("RatingTitle"))
            End Get
        End Property

#End Region

#Region " Shared Methods "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oSort As String()
            Dim oAttributes As Attribute()
            Dim oProperties As System.ComponentModel.PropertyDescriptorCollection

            ' ReDim takes an upper bound, so oSort(6) holds the seven property names listed below.
            ReDim oSort(6)
            ReDim oAttributes(0)
            oSort(0) = "ProductStarRatingId"
            oSort(1) = "ProductId"
            oSort(2) = "StarRating"
            oSort(3) = "ReviewerName"
            oSort(4) = "ReviewDate"
            oSort(5) = "Comments"
            oSort(6) = "RatingTitle"
            oAttributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' Only properties marked Bindable(True) on the mapped concrete type are returned. Sort
            ' places them in the order of oSort: the id first and RatingTitle last.
            oProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductStarRatingAppropriateView)), oAttributes)
            Return oProperties.Sort(oSort)

        End Function

#End Region

    End Class
End Namespace
