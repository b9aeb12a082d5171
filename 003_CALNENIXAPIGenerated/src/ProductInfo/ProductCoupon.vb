' Exposes one product coupon record as a typed business object. Each property reads or writes a
' named value through the inherited Getter and Setter, and those names match the property names
' that ProductCoupons declares in its schema. The constructors only forward to BusinessObject, and
' ContainerType points back at ProductCoupons. Audit and concurrency values are read-only here,
' and Product and OrderCoupon return related objects by relationship name.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace ProductInfo

  <Serializable()> _
  <Description("Product Coupon")> _
  Public Class ProductCoupon
    Inherits BusinessObject
    Implements CALNENIX.API.ProductInfo.IProductCoupon

#Region " Standard Overrides "

#Region " New (overloads) "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      ' Container-only form: passes Nothing as the row, unlike the next overload, which wraps an
      ' existing DataRow.
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' Serialization constructor, which lets the object be rebuilt from serialized data; both
      ' arguments go straight to BusinessObject.
      MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Links the item to ProductCoupons, whose InitializeSchema declares every name used by the
        ' Getter and Setter calls below.
        Return GetType(ProductCoupons)
      End Get
    End Property

#End Region

#Region " Object Implementation "

#Region " Base Property Implementation "

    Public Overridable Property OrganizationId() As String Implements CALNENIX.API.ProductInfo.IProductCoupon.OrganizationId
      Get
        ' The key string must match a schema Name exactly, because a misspelt key compiles without
        ' error.
        Return CStr(Getter("OrganizationId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.ProductInfo.IProductCoupon.OrganizationUnitId
      Get
        Return CStr(Getter("OrganizationUnitId"))
      End Get
      Set(ByVal Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    Public Overridable Property ProductId() As Long Implements CALNENIX.API.ProductInfo.IProductCoupon.ProductId
      Get
        ' Option Strict On forces an explicit CLng, CStr or CDate on the Object that Getter
        ' returns.
        Return CLng(Getter("ProductId"))
      End Get
      Set(ByVal Value As Long)
        Setter("ProductId", Value)
      End Set
    End Property

    Public Overridable Property CouponCode() As String Implements CALNENIX.API.ProductInfo.IProductCoupon.CouponCode
      Get
        Return CStr(Getter("CouponCode"))
      End Get
      Set(ByVal Value As String)
        Setter("CouponCode", Value)
      End Set
    End Property

    Public Overridable Property LinkStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.ProductInfo.IProductCoupon.LinkStatusCode
      Get
        Return CType(Getter("LinkStatusCode"), ICode)
      End Get
      Set(ByVal Value As CALNENIX.API.Core.ICode)
        Setter("LinkStatusCode", Value)
      End Set
    End Property

    Public Property LinkStatusCodeString() As String Implements CALNENIX.API.ProductInfo.IProductCoupon.LinkStatusCodeString
      Get
        ' Reads the same LinkStatusCode entry with an extra True argument to Getter and converts
        ' the result with CStr.
        Return CStr(Getter("LinkStatusCode", True))
      End Get
      Set(ByVal Value As String)
        ' Looks the string up in the List on the current LinkStatusCode object, then stores the
        ' matching code object through the LinkStatusCode setter, so both properties share one
        ' stored value.
        LinkStatusCode = LinkStatusCode.List(Value).ToCodeObject
      End Set
    End Property

    Public Overridable Property LinkStatusDate() As Date Implements CALNENIX.API.ProductInfo.IProductCoupon.LinkStatusDate
      Get
        Return CDate(Getter("LinkStatusDate"))
      End Get
      Set(ByVal Value As Date)
        Setter("LinkStatusDate", Value)
      End Set
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.ProductInfo.IProductCoupon.AddedBy
      Get
        ' The audit values have no setter here. The schema marks AddedBy and AddedOn as required
        ' and gives AddedOn a default.
        Return CStr(Getter("AddedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.ProductInfo.IProductCoupon.AddedOn
      Get
        Return CDate(Getter("AddedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.ProductInfo.IProductCoupon.ChangedBy
      Get
        Return CStr(Getter("ChangedBy"))
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.ProductInfo.IProductCoupon.ChangedOn
      Get
        Return CDate(Getter("ChangedOn"))
      End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.ProductInfo.IProductCoupon.ConcurrencyId
      Get
        Return CLng(Getter("ConcurrencyId"))
      End Get
    End Property

    Public Overridable ReadOnly Property Product() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.ProductInfo.IProductCoupon.Product
      Get
        ' Getter resolves this through the relationship named Product, which the schema joins on
        ' ProductId and limits to at most one match.
        Return CType(Getter("Product"), CALNENIX.API.ProductInfo.IProduct)
      End Get
    End Property

    Public Overridable ReadOnly Property OrderCoupon() As CALNENIX.API.OrderInfo.IOrderCoupon Implements CALNENIX.API.ProductInfo.IProductCoupon.OrderCoupon
      Get
        Return CType(Getter("OrderCoupon"), CALNENIX.API.OrderInfo.IOrderCoupon)
      End Get
    End Property

#End Region

    ' ReSharper disable InconsistentNaming
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Takes the bindable properties of the type that App maps IProductCoupon to, then sorts them
      ' so the listed names come first in this order. Product and OrderCoupon are not listed, so
      ' any returned descriptors for them fall after the named ones.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ProductInfo.IProductCoupon)), {New BindableAttribute(True)}).Sort(New String() {
        "OrganizationId",
        "OrganizationUnitId",
        "ProductId",
        "CouponCode",
        "LinkStatusCode",
        "LinkStatusDate",
        "AddedBy",
        "AddedOn",
        "ChangedBy",
        "ChangedOn",
        "ConcurrencyId"
      })
    End Function
    ' ReSharper restore InconsistentNaming

#End Region

  End Class

End Namespace
