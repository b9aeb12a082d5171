' Restricts a product subcategory to the subcodes that the application data cache holds for the
' parent product category, and turns the chosen code into its description. The code list is
' rebuilt from the cache on every read. The setter and the description property both consult it,
' so the object needs a parent category with a non-empty category string before any value can be
' kept.
Imports Milerel.DataServices.Common
Imports System.Data.SqlDbType

Namespace ProductInfo


    <Serializable()> _
   Public Class ProductSubCategory
        Inherits Generated.ProductInfo.ProductSubCategory


#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As Core.ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

        ''' <summary>
        ''' Any value missing from the current list, including Nothing or an empty string, is stored
        ''' as an empty string. For example, with no parent category the list is empty, so every
        ''' assignment clears the field.
        ''' </summary>
        Public Overrides Property ProductSubCategory() As String
            Get
                Return MyBase.ProductSubCategory
            End Get
            Set(ByVal Value As String)
                Dim codes As Core.ICodeList = Me.ProductSubCategoryList

                If codes IsNot Nothing AndAlso Not String.IsNullOrEmpty(Value) AndAlso codes.Count > 0 AndAlso codes.Contains(Value) Then
                    MyBase.ProductSubCategory = Value
                Else
                    MyBase.ProductSubCategory = String.Empty
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returns a new list on each call. It stays empty unless the parent object is a product
        ''' category with a non-empty category string and the cache has subcodes under "ORD" /
        ''' "Product_Category" for that string.
        ''' </summary>
        Public Overrides ReadOnly Property ProductSubCategoryList() As Core.ICodeList
            Get
                Dim productCodes As Core.ICodeList
                Dim AppSubCodes As API.ApplicationInfo.IApplicationSubcodes
                Dim cat As API.ProductInfo.IProductCategory = Nothing

                productCodes = New Core.CodeList
                AppSubCodes = Nothing

                If Me.ParentObject IsNot Nothing AndAlso TypeOf (Me.ParentObject) Is API.ProductInfo.IProductCategory Then
                    cat = DirectCast(Me.ParentObject, API.ProductInfo.IProductCategory)
                    If cat.CategoryString.Length > 0 Then
                        AppSubCodes = CachedApplicationData.ApplicationDataCache.ApplicationSubCodes("ORD", "Product_Category", cat.CategoryString)
                        If AppSubCodes IsNot Nothing AndAlso AppSubCodes.Count > 0 Then

                            ' Each cached subcode becomes one code entry keyed by its subcode and
                            ' carrying its description.
                            For Each nextSubCode As API.ApplicationInfo.IApplicationSubcode In AppSubCodes
                                productCodes.Add(nextSubCode.Subcode, nextSubCode.Description)
                            Next

                        End If
                    End If
                End If

                Return productCodes
            End Get


        End Property

        Public Overrides ReadOnly Property ProductSubCategoryDescription() As String
            Get
                Dim subCategoryCodes As Core.ICodeList
                Dim description As String = String.Empty
                subCategoryCodes = Me.ProductSubCategoryList

                ' The description stays empty unless the stored code is non-empty and still
                ' present in the freshly built list.
                If ProductSubCategory.Length > 0 AndAlso subCategoryCodes IsNot Nothing AndAlso subCategoryCodes.Count > 0 AndAlso subCategoryCodes.Contains(Me.ProductSubCategory) Then
                    description = subCategoryCodes(Me.ProductSubCategory).Description
                End If

                Return description
            End Get
        End Property
    End Class
End Namespace
