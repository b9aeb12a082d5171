' Represents one row of the product star rating summary view as a read-only business object. Each
' property reads its value by name through the inherited Getter and converts it to the declared
' .NET type. The constructors build an instance empty, for a container, from a DataRow, from a
' schema or from serialized data, and each passes straight to the base class. ContainerType links
' the item to its list class, and the shared PropertyDescriptors gives data binding a fixed column
' order.
Imports System.ComponentModel

Namespace ProductInfo
    ''' <summary>
    ''' Product Star Rating Appropriate Summary View
    ''' </summary>
    <Serializable(), Description("Product Star Rating Appropriate Summary View")> _
    Public Class ProductStarRatingAppropriateSummaryView
        Inherits API.Core.BusinessObject
        Implements API.ProductInfo.IProductStarRatingAppropriateSummaryView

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
                ' The list class named here is the one whose InitializeSchema defines the
                ' ProductId, TotalReviews and AverageStars columns that these properties read.
                Return GetType(API.Generated.ProductInfo.ProductStarRatingAppropriateSummaryViewList)
            End Get
        End Property

#End Region

#Region " Properties "

        <Browsable(True)> _
        Public Overridable ReadOnly Property ProductId() As Long Implements API.ProductInfo.IProductStarRatingAppropriateSummaryView.ProductId
            Get
                ' The name passed to Getter must match the Name given to the column in the list
                ' schema, not the database column name PRODUCT_ID.
                Return CLng(Getter("ProductId"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property TotalReviews() As Integer Implements API.ProductInfo.IProductStarRatingAppropriateSummaryView.TotalReviews
            Get
                Return CInt(Getter("TotalReviews"))
            End Get
        End Property

        <Browsable(True)> _
        Public Overridable ReadOnly Property AverageStars() As Decimal Implements API.ProductInfo.IProductStarRatingAppropriateSummaryView.AverageStars
            Get
                ' CDec keeps the fractional part of the average; the list schema bounds this
                ' column between 1 and 5.
                Return CDec(Getter("AverageStars"))
            End Get
        End Property

#End Region

#Region " Shared Methods "

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

            Dim oSort As String()
            Dim oAttributes As Attribute()
            Dim oProperties As System.ComponentModel.PropertyDescriptorCollection

            ' ReDim takes upper bounds, so oSort(2) holds three names and oAttributes(0) holds one
            ' attribute.
            ReDim oSort(2)
            ReDim oAttributes(0)
            oSort(0) = "ProductId"
            oSort(1) = "TotalReviews"
            oSort(2) = "AverageStars"
            oAttributes(0) = New System.ComponentModel.BindableAttribute(True)

            ' Only properties marked Bindable(True) are fetched, and they come from the concrete
            ' type that App.GetAPITypeForInterface maps the interface to. Sort then returns them
            ' with the three names above first, in that order.
            oProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductStarRatingAppropriateSummaryView)), oAttributes)
            Return oProperties.Sort(oSort)

        End Function

#End Region

    End Class
End Namespace
