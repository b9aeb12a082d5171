' Extends the generated discount detail so that setting a product code or parent product looks the
' product up in the read-only Products collection and raises or clears the invalid-product issue.
' Setting ProductCode first looks for exactly one product with that code. When there is no such
' product it falls back to IsDiscountProductValid, which filters Products by whichever of
' ProductCode and ParentProduct are set. Only when that also finds nothing does it mark the
' Product child unfilled and assert the issue on whether Product then comes back as Nothing.
' ProductDescription prefers the loaded Product's ShortName over the stored text.
Option Explicit On
Option Strict On

Imports System.Web.UI
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace ProductInfo

    <System.Serializable(), System.ComponentModel.Bindable(True)> _
    Public Class ProductDiscountDetail
        Inherits CALNENIX.API.Generated.ProductInfo.ProductDiscountDetail

#Region " Constructors "

        ''' <summary>
        ''' Every constructor here only forwards its arguments to the generated base class.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Validates the current object.
        ''' </summary>
        Public Overrides Sub Validate()

            ' There are no checks beyond the base class's own, because product validity is
            ' asserted in the ProductCode and ParentProduct setters.
            MyBase.Validate()

        End Sub

#End Region

#Region " Public properties "

        Public Overrides Property ProductCode() As String
            Get
                Return MyBase.ProductCode
            End Get
            Set(ByVal value As String)
                Dim objProduct As CALNENIX.API.ProductInfo.IProduct
                Dim OldValue As String = MyBase.ProductCode
                ' Zero matches and two or more matches both give Nothing here and fall through to
                ' the Else branch.
                objProduct = GetProductByUniqueProductCode(value)
                If objProduct IsNot Nothing Then
                    ' A unique match copies the product's own code and parent, so a ParentProduct
                    ' set earlier is overwritten. Writing through MyBase skips this class's
                    ' ParentProduct setter and its second lookup.
                    MyBase.ProductCode = objProduct.ProductCode
                    MyBase.ParentProduct = objProduct.ParentProduct
                    ' A uniquely found product always clears the issue, keyed with the raw value
                    ' that was passed in.
                    InvalidProductIssue.Assert(False, Me, value)
                Else
                    ' With no unique match the typed value is kept and the parent is blanked,
                    ' again through MyBase so that no extra lookup runs.
                    MyBase.ProductCode = value
                    MyBase.ParentProduct = String.Empty
                    ' If IsDiscountProductValid() is true then child collection is not empty, then check for objectNotFoundIssue
                    If Not String.IsNullOrEmpty(ProductCode) AndAlso Not IsDiscountProductValid() Then
                        ' Marking the Product child unfilled makes the next read of Product load
                        ' it again for the new code, so the assert below sees the current product
                        ' rather than the earlier one.
                        RefreshChildObject("Product")
                        InvalidProductIssue.Assert(Product Is Nothing, Me, value)
                    Else
                        ' An empty code, or at least one Products row matching the filter, clears
                        ' the issue.
                        InvalidProductIssue.Assert(False, Me, value)
                    End If
                End If
            End Set
        End Property

        Public Overrides Property ParentProduct() As String
            Get
                Return MyBase.ParentProduct
            End Get
            Set(ByVal value As String)
                Dim strOldValue As String = MyBase.ParentProduct
                MyBase.ParentProduct = value
                ' A lookup runs when either key is non-empty; when both are empty, control falls
                ' to the clearing assert at the bottom.
                If Not String.IsNullOrEmpty(ProductCode) OrElse Not String.IsNullOrEmpty(ParentProduct) Then

                    If Not IsDiscountProductValid() Then
                        RefreshChildObject("Product")
                        InvalidProductIssue.Assert(Product Is Nothing, Me, value)
                        ' Returning here keeps the issue just asserted from being cleared by the
                        ' assert below.
                        Return
                    End If

                End If

                InvalidProductIssue.Assert(False, Me, value)

            End Set
        End Property

        ''' <summary>
        ''' Marks the named child object as not filled so that it is loaded again.
        ''' </summary>
        ''' <param name="ChildObjectName">String representing about the name of the child object</param>
        Private Sub RefreshChildObject(ByVal ChildObjectName As String)
            ' Nothing happens when no child of that name exists.
            If Children.Item(ChildObjectName) IsNot Nothing Then
                Children.Item(ChildObjectName).IsFilled = False
            End If
        End Sub

        ''' <summary>
        ''' ProductDescription in the current object.
        ''' </summary>
        Public Overrides Property ProductDescription() As String
            Get
                ' Read from the loaded Product rather than from the stored value; with no Product
                ' found, the stored value is returned.
                If MyBase.Product Is Nothing Then Return MyBase.ProductDescription
                Return MyBase.Product.ShortName
            End Get
            Set(ByVal value As String)
                MyBase.ProductDescription = value
            End Set
        End Property
#End Region

#Region "Private Methods"
        ''' <summary>
        ''' Adds a filter for each key that is set and reports whether any Products row matches. For
        ''' example, an empty ProductCode with ParentProduct set filters on ParentProduct alone,
        ''' while both set filters on both; with both empty, no filter is added before Fill.
        ''' </summary>
        Public Overrides Function IsDiscountProductValid() As Boolean
            Dim objProducts As CALNENIX.API.ProductInfo.IProducts = Nothing
            objProducts = DirectCast(Me.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
            If String.IsNullOrEmpty(ProductCode) AndAlso Not String.IsNullOrEmpty(ParentProduct) Then
                objProducts.Filter.Add("ParentProduct", ParentProduct)
            ElseIf Not String.IsNullOrEmpty(ProductCode) AndAlso String.IsNullOrEmpty(ParentProduct) Then
                objProducts.Filter.Add("ProductCode", ProductCode)
            ElseIf Not String.IsNullOrEmpty(ProductCode) AndAlso Not String.IsNullOrEmpty(ParentProduct) Then
                objProducts.Filter.Add("ParentProduct", ParentProduct)
                objProducts.Filter.Add("ProductCode", ProductCode)
            End If
            objProducts.Fill()
            ' Any positive count counts as valid here, unlike GetProductByUniqueProductCode, which
            ' needs exactly one row.
            If objProducts IsNot Nothing AndAlso objProducts.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Function GetProductByUniqueProductCode(ByVal strProductCode As String) As CALNENIX.API.ProductInfo.IProduct
            Dim objProducts As CALNENIX.API.ProductInfo.IProducts = Nothing
            objProducts = DirectCast(Me.GetCollectionReadOnly(CALNENIX.Enumerations.NamespaceEnum.ProductInfo, "Products"), CALNENIX.API.ProductInfo.IProducts)
            objProducts.Filter.Add("ProductCode", strProductCode)
            objProducts.Fill()
            ' Exactly one match is required, so two rows with the same code return Nothing just as
            ' no rows do.
            If objProducts IsNot Nothing AndAlso objProducts.Count = 1 Then
                Return objProducts.Item(0)
            Else
                Return Nothing
            End If
        End Function
#End Region

    End Class
End Namespace
