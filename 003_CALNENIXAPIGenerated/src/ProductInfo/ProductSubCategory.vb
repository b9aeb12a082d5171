' Represents one product sub-category record. Its stored values are read and written by name
' through the base Getter and Setter, using the property names declared in the
' ProductSubCategories schema. Only the category id and sub-category code are writable here; the
' audit fields and ConcurrencyId are read-only. The list and description values have no column and
' come from Friend fields that can be set from within the assembly. PropertyDescriptors fixes the
' order in which bindable properties are listed.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ProductInfo
''' <summary>
'''   The ProductSubCategory business class.
''' </summary>
<Serializable(), Description("Product Sub Category")>
Public Class ProductSubCategory
  Inherits CALNENIX.API.Core.BusinessObject
  Implements API.ProductInfo.IProductSubCategory

#Region "Class level variables"
  ''' <summary>
  ''' Starts as Nothing until something assigns it. The description field starts as String.Empty, so
  ''' readers get "" and not Nothing.
  ''' </summary>
  Friend _ProductSubCategoryList As ICodeList
  Friend _ProductSubCategoryDescription As String = String.Empty
#End Region

#Region "Constructors"
  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Passes Nothing as the row, so an object built this way has no backing DataRow.
  ''' </summary>
  Public Sub New(ByVal Container As IBusinessObjectCollection)
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub

#End Region

#Region "Bindable Properties and Methods"
  ''' <summary>
  ''' Links each item to ProductSubCategories as its collection type.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(ProductSubCategories)
    End Get
  End Property

  ' ProductCategoryId
  Public Overridable Property ProductCategoryId() As Long Implements API.ProductInfo.IProductSubCategory.ProductCategoryId
    Get
      ' The name strings given to Getter and Setter must match the Name values in
      ' ProductSubCategories.InitializeSchema exactly, and a misspelling is not caught at compile
      ' time.
      Return CType(Me.Getter("ProductCategoryId"), Long)
    End Get
    Set(ByVal Value As Long)
      Me.Setter("ProductCategoryId", Value)
    End Set
  End Property

  ' AddedBy
  Public Overridable ReadOnly Property AddedBy() As String Implements API.ProductInfo.IProductSubCategory.AddedBy
    Get
      ' This class offers no setter for the audit values.
      Return CType(Me.Getter("AddedBy"), String)
    End Get
  End Property

  ' AddedOn
  Public Overridable ReadOnly Property AddedOn() As Date Implements API.ProductInfo.IProductSubCategory.AddedOn
    Get
      Return CType(Me.Getter("AddedOn"), Date)
    End Get
  End Property

  ' ChangedBy
  Public Overridable ReadOnly Property ChangedBy() As String Implements API.ProductInfo.IProductSubCategory.ChangedBy
    Get
      Return CType(Me.Getter("ChangedBy"), String)
    End Get
  End Property

  ' ChangedOn
  Public Overridable ReadOnly Property ChangedOn() As Date Implements API.ProductInfo.IProductSubCategory.ChangedOn
    Get
      Return CType(Me.Getter("ChangedOn"), Date)
    End Get
  End Property

  ' ConcurrencyId
  Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.ProductInfo.IProductSubCategory.ConcurrencyId
    Get
      Return CType(Me.Getter("ConcurrencyId"), Long)
    End Get
  End Property

  ' ProductSubCategoryList
  Public Overridable ReadOnly Property ProductSubCategoryList() As ICodeList Implements API.ProductInfo.IProductSubCategory.ProductSubCategoryList
    Get
      ' Returns the field directly, so the value is Nothing until assigned.
      Return Me._ProductSubCategoryList
    End Get
  End Property

  ' ProductSubCategory
  Public Overridable Property ProductSubCategory() As String Implements API.ProductInfo.IProductSubCategory.ProductSubCategory
    Get
      Return CType(Me.Getter("ProductSubCategory"), String)
    End Get
    Set(ByVal Value As String)
      Me.Setter("ProductSubCategory", Value)
    End Set
  End Property

  ' ProductSubCategoryDescription
  Public Overridable ReadOnly Property ProductSubCategoryDescription() As String Implements API.ProductInfo.IProductSubCategory.ProductSubCategoryDescription
    Get
      Return Me._ProductSubCategoryDescription
    End Get
  End Property

#End Region

#Region "Custom Property Descriptors"
  ''' <summary>
  ''' Keeps only properties carrying BindableAttribute(True), then sorts them. The seven names come
  ''' first in the order given, followed by the rest in the collection's default order.
  ''' ProductSubCategoryList and ProductSubCategoryDescription are not in the array, so they appear
  ''' after the seven.
  ''' </summary>
  Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim BrowsableAttributes As System.Attribute()
    ' A VB array bound of 6 gives seven slots, indexed 0 to 6, one for each name assigned below.
    Dim CustomAttributes(6) As String
    Dim DescriptorCollection As System.ComponentModel.PropertyDescriptorCollection

    'Configure runtime browsable attributes
    ReDim BrowsableAttributes(0)
    CustomAttributes(0) = "ProductCategoryId"
    CustomAttributes(1) = "AddedBy"
    CustomAttributes(2) = "AddedOn"
    CustomAttributes(3) = "ChangedBy"
    CustomAttributes(4) = "ChangedOn"
    CustomAttributes(5) = "ConcurrencyId"
    CustomAttributes(6) = "ProductSubCategory"
    BrowsableAttributes(0) = New System.ComponentModel.BindableAttribute(True)

    'Get a reference to our runtime generated type
    DescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(API.ProductInfo.IProductSubCategory)), BrowsableAttributes)

    'Sort the descriptors
    Return DescriptorCollection.Sort(CustomAttributes)

  End Function
#End Region

End Class
End Namespace
