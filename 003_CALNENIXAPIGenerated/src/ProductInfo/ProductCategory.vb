' Represents one link between a product and a category code as a business object whose values are
' held by the base class, read through Getter and written through Setter with the column name.
' Each constructor hands its container, data row, schema or serialization data to the base and
' then resets the subsystem field to empty. Audit fields, the concurrency id and the related
' objects are exposed read-only. The shared PropertyDescriptors function supplies the bindable
' properties in a fixed column order for data binding.
Option Strict On
Option Explicit On
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
<Serializable()>
<Description("Product Category")>
Public Class ProductCategory
    Inherits BusinessObject
    Implements IProductCategory

    ''' <summary>
    ''' Friend, so other code in the assembly can assign it; every constructor starts it as an empty
    ''' string, and the read-only Subsystem property returns it unchanged.
    ''' </summary>
    Friend _Subsystem As String

    'Constructors
    Public Sub New()
        _Subsystem = String.Empty
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Nothing is passed as the row, so this object starts without a backing DataRow, unlike
        ' the overload below.
        MyBase.New(Container, Nothing)
        _Subsystem = String.Empty
    End Sub
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
        _Subsystem = String.Empty
    End Sub
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
        _Subsystem = String.Empty
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
        Me._Subsystem = String.Empty
    End Sub


    Public Overrides ReadOnly Property ContainerType As Type
        Get
            ' Names ProductCategories as the collection type that holds these objects.
            Return GetType(ProductCategories)
        End Get
    End Property

#Region "Properties"
    Overridable Property ProductCategoryId As Int64 Implements IProductCategory.ProductCategoryId
        Get
            Return Getter(Of Int64)()
        End Get
        Set(value As Int64)
            Setter("ProductCategoryId", value)
        End Set
    End Property

    Overridable Property ProductId As Int64 Implements IProductCategory.ProductId
        Get
            Return Getter(Of Int64)()
        End Get
        Set(value As Int64)
            Setter("ProductId", value)
        End Set
    End Property

    Overridable Property Category As ICode Implements IProductCategory.Category
        Get
            Return Getter(Of ICode)()
        End Get
        Set(value As ICode)
            Setter("Category", value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike its neighbours this property is not Overridable, so subclasses cannot replace the
    ''' string mapping.
    ''' </summary>
    Property CategoryString As String Implements IProductCategory.CategoryString
        Get
            ' Reads the same Category value as the Category property, through the untyped Getter
            ' with a True flag, and converts the result with CStr.
            Return CStr(Getter("Category", True))
        End Get
        Set(value As String)
            ' Looks the string up in the list attached to the current Category code and assigns
            ' the matching code object through the Category setter, so Category must already hold
            ' a code; when it is Nothing, Category.List throws a NullReferenceException.
            Category = Category.List(value).ToCodeObject
        End Set
    End Property


    ''' <summary>
    ''' The audit and concurrency properties have no setter here, so callers can only read what the
    ''' base class holds.
    ''' </summary>
    Overridable ReadOnly Property AddedBy As String Implements IProductCategory.AddedBy
        Get
            Return Getter(Of String)()
        End Get
    End Property

    Overridable ReadOnly Property AddedOn As Date Implements IProductCategory.AddedOn
        Get
            Return Getter(Of Date)()
        End Get
    End Property

    Overridable ReadOnly Property ChangedBy As String Implements IProductCategory.ChangedBy
        Get
            Return Getter(Of String)()
        End Get
    End Property

    Overridable ReadOnly Property ChangedOn As Date Implements IProductCategory.ChangedOn
        Get
            Return Getter(Of Date)()
        End Get
    End Property

    Overridable ReadOnly Property ConcurrencyId As Int64 Implements IProductCategory.ConcurrencyId
        Get
            Return Getter(Of Int64)()
        End Get
    End Property

    Overridable ReadOnly Property SubCategories As IProductSubCategories Implements IProductCategory.SubCategories
        Get
            Return Getter(Of IProductSubCategories)()
        End Get
    End Property
    Overridable ReadOnly Property Subsystem As String Implements IProductCategory.Subsystem
        Get
            Return _Subsystem
        End Get
    End Property

    Overridable ReadOnly Property Product As IProduct Implements IProductCategory.Product
        Get
            Return Getter(Of IProduct)()
        End Get
    End Property

    Overridable Property ResourceId As Int64 Implements IProductCategory.ResourceId
        Get
            Return Getter(Of Int64)()
        End Get
        Set(value As Int64)
            Setter("ResourceId", value)
        End Set
    End Property

    Overridable ReadOnly Property ResourceInfo As IApplicationResource Implements IProductCategory.ResourceInfo
        Get
            Return Getter(Of IApplicationResource)()
        End Get
    End Property
#End Region

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' A one-element filter of BindableAttribute(True), so only properties marked bindable come
        ' back.
        Dim attList(0) As Attribute
        attList(0) = New BindableAttribute(True)
        ' Resolves the concrete API type registered for IProductCategory and reads its properties
        ' from the type cache.
        Dim p As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IProductCategory)), attList)

        ' Sort puts the named properties first in exactly this order; bindable properties not
        ' named here, such as CategoryString, follow after them.
        Return p.Sort(New String() {"ProductCategoryId",
            "ProductId",
            "Category",
            "AddedBy",
            "AddedOn",
            "ChangedBy",
            "ChangedOn",
            "ConcurrencyId",
            "ResourceId"})
    End Function
End Class
End Namespace
