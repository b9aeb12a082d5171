Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace ProductInfo
''' <summary>
''' Product Discount Detail
''' </summary>
''' <remarks>This class implements the generated functionality found in 
''' IProductDiscountDetail which resides in CALNENIX.API.Interfaces
''' </remarks>
<Serializable(), _
Description("Product Discount Detail")> _
Public Class ProductDiscountDetail
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductDiscountDetail

    ''' <summary>
    ''' Backing field for the transient ProductDescription. It goes through neither Getter nor
    ''' Setter, so it is not held in the data row, and it starts as an empty string rather than
    ''' Nothing.
    ''' </summary>
    Friend _ProductDescription As String = String.Empty

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overloaded constructor.  Creates object based on the provided containing collection.
    ''' </summary>
    ''' <param name="Container">Collection containing the object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        ' Passing Nothing for the row creates the object without initial data.
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Overloaded constructor.  Called by the containing collection when populating with data.
    ''' </summary>
    ''' <param name="Container">Collection containing the object</param>
    ''' <param name="Row">Initial data row</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' Overloaded constructor.  Creates new object based on the given schema.
    ''' </summary>
    ''' <param name="Schema">Schema for the object</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This constructor is used for de-serialization when passing BusinessEntities across AppDomain boundaries.
    ''' </summary>
    ''' <param name="info">A System.Runtime.Serialization.SerializationInfo object containing the information required to
    ''' deserialize your data.</param>
    ''' <param name="context">A System.Runtime.Serialization.StreamingContext object containing the source of
    ''' the serialized stream associated with your data.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Gets the type of the containing collection
    ''' </summary>
    ''' <value>Collection type</value>
    ''' <returns>The type of collection this object must have</returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' Must name the collection whose InitializeSchema maps this object's properties to
            ' PRODUCT_DISCOUNT_DETAIL.
            Return GetType(ProductDiscountDetails)
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets Discount Detail ID.
    ''' </summary>
    ''' <value>Discount Detail ID</value>
    ''' <returns>Discount Detail ID</returns>
    ''' <remarks></remarks>
    Public Overridable Property ProductDiscountDetailId As Long Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ProductDiscountDetailId
        Get
            ' CLng turns Nothing into 0 but throws InvalidCastException on DBNull or a non-numeric
            ' string.
            Return CLng(Getter("ProductDiscountDetailId"))
        End Get
        Set(ByVal Value As Long)
            Setter("ProductDiscountDetailId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets Discount ID.
    ''' </summary>
    ''' <value>Discount ID</value>
    ''' <returns>Discount ID</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ProductDiscountId As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ProductDiscountId
        Get
            Return CStr(Getter("ProductDiscountId"))
        End Get
    End Property

    ''' <summary>
    ''' Gets/Sets Organization ID.
    ''' </summary>
    ''' <value>Organization ID</value>
    ''' <returns>Organization ID</returns>
    ''' <remarks></remarks>
    Public Overridable Property OrganizationId As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.OrganizationId
        Get
            Return CStr(Getter("OrganizationId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets Org Unit ID.
    ''' </summary>
    ''' <value>Org Unit ID</value>
    ''' <returns>Org Unit ID</returns>
    ''' <remarks></remarks>
    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the parent product.
    ''' </summary> 
    ''' <value>The parent product</value>
    ''' <returns>A string representing the parent product</returns>
    ''' <remarks></remarks>
    Public Overridable Property ParentProduct As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ParentProduct
        Get
            Return CStr(Getter("ParentProduct"))
        End Get
        Set(ByVal Value As String)
            Setter("ParentProduct", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the product code.
    ''' </summary>
    ''' <value>The product code</value>
    ''' <returns>A string value representing the product code</returns>
    ''' <remarks></remarks>
    Public Overridable Property ProductCode As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ProductCode
        Get
            Return CStr(Getter("ProductCode"))
        End Get
        Set(ByVal Value As String)
            Setter("ProductCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' Gets the userId of the person who added the record.
    ''' </summary>
    ''' <value>The userId of the user who added the record</value>
    ''' <returns>A string value representing the userId of the user who added the record</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the date on which the record was added.
    ''' </summary>
    ''' <value>The date on which the record was added</value>
    ''' <returns>A DateTime representing the date on which the record was added</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.AddedOn
        Get
            ' CDate turns Nothing into Date.MinValue, so an unset date reads as 1/1/0001 rather
            ' than failing.
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the userId of the person who last modified the record.
    ''' </summary>
    ''' <value>The userId of the person who last modified the record</value>
    ''' <returns>A string value representing the userId of the person who last modified the record</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the date on which the record was last modified.
    ''' </summary>
    ''' <value>The date on which the record was last modified</value>
    ''' <returns>A DateTime representing the date on which the record was last modified</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the Concurrency ID.
    ''' </summary>
    ''' <value>The Concurrency ID</value>
    ''' <returns>A Long value representing the Concurrency ID</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    ''' <summary>
    ''' Gets the product.
    ''' </summary>
    ''' <value>The product</value>
    ''' <returns>An IProduct object</returns>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property Product As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.Product
        Get
            ' The related product comes through the Product list property, which matches on both
            ' ProductCode and ParentProduct. CType yields Nothing when Getter returns Nothing.
            Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
        End Get
    End Property

    ''' <summary>
    ''' Product Description transient property.
    ''' </summary>
    ''' <value>Product Description</value>
    ''' <returns>Product Description</returns>
    ''' <remarks></remarks>
    Public Overridable Property ProductDescription As String Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ProductDescription
        Get
            ' The value lives only on this instance; the schema gives ProductDescription no column
            ' name.
            Return _ProductDescription
        End Get
        Set(ByVal Value As String)
            _ProductDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets/Sets the active flag for the row.  False = inactive; True = active.
    ''' </summary>
    ''' <value>True/False</value>
    ''' <returns>True/False</returns>
    ''' <remarks></remarks>
    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.ActiveFlag
        Get
            ' CBool turns Nothing into False, while the schema defaults the column to True.
            Return CBool(Getter("ActiveFlag"))
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Checks whether the discount product is valid; implemented in the base layer
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function IsDiscountProductValid() As Boolean Implements CALNENIX.API.ProductInfo.IProductDiscountDetail.IsDiscountProductValid

        ' Every call on this type throws NotImplementedException. A derived type must override
        ' this method for the check to run.
        Throw New NotImplementedException(" IsDiscountProductValid is not implemeted in the generated layer.  Please use the base layer method.")

    End Function

    ''' <summary>
    ''' Shadows hides the base class's shared method of the same name. The collection's
    ''' PropertyDescriptors finds this one by reflection, as a public shared method named
    ''' "PropertyDescriptors", so renaming it or adding parameters makes that lookup fall back or
    ''' fail.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

        ' Index(11) holds twelve names, slots 0 through 11. Adding a property to the ordering
        ' means raising the bound as well as filling a new slot.
        Dim Index(11) As String

        ' Specify your defaults here.
        Index(0) = "ProductDiscountDetailId"
        Index(1) = "ProductDiscountId"
        Index(2) = "OrganizationId"
        Index(3) = "OrganizationUnitId"
        Index(4) = "ParentProduct"
        Index(5) = "ProductCode"
        Index(6) = "AddedBy"
        Index(7) = "AddedOn"
        Index(8) = "ChangedBy"
        Index(9) = "ChangedOn"
        Index(10) = "ConcurrencyId"
        Index(11) = "ActiveFlag"

        ' Leave these lines of code AS IS - modify the list of items ABOVE
        Dim Attributes(0) As Attribute
        Attributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The type comes from the interface mapping rather than from this class, so a registered
        ' subclass has its own properties described.
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties( _
             App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductDiscountDetail)), Attributes)

        ' Sort returns a new collection with the named properties first, in Index order, and any
        ' others after them by name, so Product and ProductDescription, if returned, come last.
        Return pdc.Sort(Index)

    End Function

End Class
End Namespace
