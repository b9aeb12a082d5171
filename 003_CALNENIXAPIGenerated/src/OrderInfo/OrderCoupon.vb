' Represents one order coupon as a data-bound business object, with most values read and written
' as named fields through the inherited Getter and Setter. Each coded value comes as a pair: an
' ICode property, and a String twin that reads the text form and writes by resolving the text
' against that code's list. A few values (usage count, amounts, read-only flags, the value-rule
' list) live in Friend fields instead of the field store, so only code in this assembly can set
' the ones exposed read-only. PropertyDescriptors returns the bindable properties in a fixed
' display order.
#Region " Imports "

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.GeneralLedgerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo

#End Region

Namespace OrderInfo

    ''' <summary>
    ''' Serializable pairs with the SerializationInfo constructor below, which hands restoration to
    ''' the base class; the Description text is the display name carried by the type.
    ''' </summary>
    <Global.System.Serializable(), Global.System.ComponentModel.Description("Order Coupon")>
    Public Class OrderCoupon
        Inherits BusinessObject
        Implements IOrderCoupon

#Region " Storage "
        ''' <summary>
        ''' Held outside the Getter/Setter field store and exposed read-only, so only code in this
        ''' assembly can change it; as a Boolean it starts False.
        ''' </summary>
        Friend _IsCouponAllotedToCustomer As Boolean
        Friend _IsOrderExistsForCoupon As Boolean
        ''' <summary>
        ''' Together with the next two fields this holds figures kept in plain fields rather than
        ''' the field store; unlike the flags, all three also have public setters.
        ''' </summary>
        Friend _CouponUsed As Int64
        ''' <summary>
        ''' A Double, whereas ValueAmount and ValuePercent are Decimal, so arithmetic across them
        ''' needs an explicit conversion.
        ''' </summary>
        Friend _CouponAmount As Double
        Friend _LineItemTotal As Double
        ''' <summary>
        ''' Only reported by IsProductCodeReadonly; the ProductCode setter does not read it.
        ''' </summary>
        Friend _IsProductCodeReadonly As Boolean
        ''' <summary>
        ''' Only reported by IsParentProductReadonly; the ParentProduct setter does not read it.
        ''' </summary>
        Friend _IsParentProductReadonly As Boolean
        ''' <summary>
        ''' No constructor here assigns it, so ValueRuleCodeList returns Nothing until code in this
        ''' assembly sets it.
        ''' </summary>
        Friend _ValueRuleCodeList As ICodeList
#End Region

#Region " Constructors "

        ''' <summary>
        ''' Builds an instance with no container, row or schema; everything else is left to the base
        ''' constructor.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object belongs to Container but is not built from an
        ''' existing DataRow.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Wraps an existing DataRow owned by Container, so the Getter/Setter field values come
        ''' from that row.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, without a container or row.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' CA2214 is suppressed because the base constructor may reach overridable members, and
        ''' every data property in this class is Overridable, so a subclass override could run
        ''' before the subclass's own constructor has finished.
        ''' </summary>
        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            ' Deserialization is delegated entirely to the base class; this class adds nothing of
            ' its own.
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Class Methods "

        ''' <summary>
        ''' Reports OrderCoupons as the collection type that holds these objects.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As System.Type
            Get
                Return GetType(OrderCoupons)
            End Get
        End Property

        ''' <summary>
        ''' Shadows hides the base shared method by name, so a call made through the base type still
        ''' reaches the base version, not this ordering.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' VB array bounds are inclusive, so sort(32) gives 33 slots, indexes 0 through 32;
            ' adding a name without raising the bound throws IndexOutOfRangeException.
            Dim sort(32) As String
            ' A single-element filter array; only properties marked Bindable(True) pass the
            ' GetProperties call below.
            Dim attributes() As Attribute = New Attribute(0) {}
            Dim colProperties As PropertyDescriptorCollection

            ' Each name must match a property name exactly. PropertyDescriptorCollection.Sort puts
            ' the listed names first in this order, and bindable properties not listed, such as
            ' Orders or StatusCodeString, follow in the default order by name.
            sort(0) = "OrganizationId"
            sort(1) = "OrganizationUnitId"
            sort(2) = "CouponCode"
            sort(3) = "Description"
            sort(4) = "StatusCode"
            sort(5) = "StatusDate"
            sort(6) = "CouponTypeCode"
            sort(7) = "MembersOnlyFlag"
            sort(8) = "EffectiveBeginDate"
            sort(9) = "EffectiveEndDate"
            sort(10) = "ExpirationRuleCode"
            sort(11) = "ExpirationNumber"
            sort(12) = "CustomerExpirationDate"
            sort(13) = "CouponScopeRuleCode"
            sort(14) = "ParentProduct"
            sort(15) = "ProductCode"
            sort(16) = "ProductType"
            sort(17) = "ValueRuleCode"
            sort(18) = "ValuePercent"
            sort(19) = "ValueAmount"
            sort(20) = "OrderScopeRuleCode"
            sort(21) = "CombineWithDiscountsFlag"
            sort(22) = "Instructions"
            sort(23) = "AddedBy"
            sort(24) = "AddedOn"
            sort(25) = "ChangedBy"
            sort(26) = "ChangedOn"
            sort(27) = "ConcurrencyId"
            sort(28) = "Subsystem"
            sort(29) = "DiscountAccount"
            sort(30) = "QualifiesForFreeShippingFlag"
            sort(31) = "FreeShippingId"
            sort(32) = "DeferredDiscountAccount"

            ' Fills the filter slot; with the slot left empty the filter array would hold Nothing.
            attributes(0) = New BindableAttribute(True)
            ' The descriptors are read from the type that GetAPITypeForInterface returns for
            ' IOrderCoupon, not from GetType(OrderCoupon) directly.
            colProperties = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IOrderCoupon)), attributes)

            ' Sort returns a new ordered collection instead of reordering colProperties, so the
            ' returned value must be used.
            Return colProperties.Sort(sort)

        End Function

#End Region

#Region " Interfaces "

        ''' <summary>
        ''' Pattern for the stored properties: the literal passed to Getter and Setter is the field
        ''' key and matches the name in the sort list, so renaming a property needs both strings
        ''' changed.
        ''' </summary>
        Public Overridable Property OrganizationId As String Implements IOrderCoupon.OrganizationId
            Get
                Return CType(Getter("OrganizationId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationId", Value)
            End Set
        End Property

        Public Overridable Property OrganizationUnitId As String Implements IOrderCoupon.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("OrganizationUnitId", Value)
            End Set
        End Property

        Public Overridable Property CouponCode As String Implements IOrderCoupon.CouponCode
            Get
                Return CType(Getter("CouponCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("CouponCode", Value)
            End Set
        End Property

        Public Overridable Property Description As String Implements IOrderCoupon.Description
            Get
                Return CType(Getter("Description"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Description", Value)
            End Set
        End Property

        ''' <summary>
        ''' Typed as ICode; the StatusCodeString twin below reads and writes the same "StatusCode"
        ''' field.
        ''' </summary>
        Public Overridable Property StatusCode As ICode Implements IOrderCoupon.StatusCode
            Get
                Return CType(Getter("StatusCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("StatusCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Getter called with True returns the field's text form. The setter reaches the list
        ''' through the current StatusCode value, so StatusCode must not be Nothing when this is
        ''' assigned; the result is stored through the Overridable StatusCode setter, so a subclass
        ''' override still applies.
        ''' </summary>
        Public Property StatusCodeString() As String Implements IOrderCoupon.StatusCodeString
            Get
                Return CType(Getter("StatusCode", True), String)
            End Get
            Set(ByVal Value As String)
                StatusCode = StatusCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' CType converts whatever Getter returns for this key to DateTime; a Nothing result
        ''' becomes DateTime.MinValue.
        ''' </summary>
        Public Overridable Property StatusDate As DateTime Implements IOrderCoupon.StatusDate
            Get
                Return CType(Getter("StatusDate"), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                Setter("StatusDate", Value)
            End Set
        End Property

        Public Overridable Property CouponTypeCode As ICode Implements IOrderCoupon.CouponTypeCode
            Get
                Return CType(Getter("CouponTypeCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CouponTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same text-to-code pattern: the new text is resolved through the list of the
        ''' CouponTypeCode currently held.
        ''' </summary>
        Public Property CouponTypeCodeString() As String Implements IOrderCoupon.CouponTypeCodeString
            Get
                Return CType(Getter("CouponTypeCode", True), String)
            End Get
            Set(ByVal Value As String)
                CouponTypeCode = CouponTypeCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Booleans from Getter go through CType, so a Nothing result reads as False.
        ''' </summary>
        Public Overridable Property MembersOnlyFlag As Boolean Implements IOrderCoupon.MembersOnlyFlag
            Get
                Return CType(Getter("MembersOnlyFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("MembersOnlyFlag", Value)
            End Set
        End Property

        Public Overridable Property EffectiveBeginDate As DateTime Implements IOrderCoupon.EffectiveBeginDate
            Get
                Return CType(Getter("EffectiveBeginDate"), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                Setter("EffectiveBeginDate", Value)
            End Set
        End Property

        Public Overridable Property EffectiveEndDate As DateTime Implements IOrderCoupon.EffectiveEndDate
            Get
                Return CType(Getter("EffectiveEndDate"), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                Setter("EffectiveEndDate", Value)
            End Set
        End Property

        Public Overridable Property ExpirationRuleCode As ICode Implements IOrderCoupon.ExpirationRuleCode
            Get
                Return CType(Getter("ExpirationRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ExpirationRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Writes by looking up Value in the current ExpirationRuleCode's list and converting the
        ''' hit with ToCodeObject.
        ''' </summary>
        Public Property ExpirationRuleCodeString() As String Implements IOrderCoupon.ExpirationRuleCodeString
            Get
                Return CType(Getter("ExpirationRuleCode", True), String)
            End Get
            Set(ByVal Value As String)
                ExpirationRuleCode = ExpirationRuleCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Stored as Decimal; this property does not check it against ExpirationRuleCode.
        ''' </summary>
        Public Overridable Property ExpirationNumber As Decimal Implements IOrderCoupon.ExpirationNumber
            Get
                Return CType(Getter("ExpirationNumber"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("ExpirationNumber", Value)
            End Set
        End Property

        Public Overridable Property CustomerExpirationDate As DateTime Implements IOrderCoupon.CustomerExpirationDate
            Get
                Return CType(Getter("CustomerExpirationDate"), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                Setter("CustomerExpirationDate", Value)
            End Set
        End Property

        Public Overridable Property CouponScopeRuleCode As ICode Implements IOrderCoupon.CouponScopeRuleCode
            Get
                Return CType(Getter("CouponScopeRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("CouponScopeRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pair pattern for CouponScopeRuleCode; both halves share the "CouponScopeRuleCode"
        ''' key.
        ''' </summary>
        Public Property CouponScopeRuleCodeString() As String Implements IOrderCoupon.CouponScopeRuleCodeString
            Get
                Return CType(Getter("CouponScopeRuleCode", True), String)
            End Get
            Set(ByVal Value As String)
                CouponScopeRuleCode = CouponScopeRuleCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' The write goes to Setter whatever IsParentProductReadonly reports.
        ''' </summary>
        Public Overridable Property ParentProduct As String Implements IOrderCoupon.ParentProduct
            Get
                Return CType(Getter("ParentProduct"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ParentProduct", Value)
            End Set
        End Property

        ''' <summary>
        ''' The write goes to Setter whatever IsProductCodeReadonly reports.
        ''' </summary>
        Public Overridable Property ProductCode As String Implements IOrderCoupon.ProductCode
            Get
                Return CType(Getter("ProductCode"), String)
            End Get
            Set(ByVal Value As String)
                Setter("ProductCode", Value)
            End Set
        End Property

        Public Overridable Property ProductType As ICode Implements IOrderCoupon.ProductType
            Get
                Return CType(Getter("ProductType"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ProductType", Value)
            End Set
        End Property

        ''' <summary>
        ''' Resolves text through the list of the ProductType currently held, then assigns through
        ''' the Overridable ProductType setter.
        ''' </summary>
        Public Property ProductTypeString() As String Implements IOrderCoupon.ProductTypeString
            Get
                Return CType(Getter("ProductType", True), String)
            End Get
            Set(ByVal Value As String)
                ProductType = ProductType.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property ValueRuleCode As ICode Implements IOrderCoupon.ValueRuleCode
            Get
                Return CType(Getter("ValueRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("ValueRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Resolves through the current ValueRuleCode's own list, not through the ValueRuleCodeList
        ''' field.
        ''' </summary>
        Public Property ValueRuleCodeString() As String Implements IOrderCoupon.ValueRuleCodeString
            Get
                Return CType(Getter("ValueRuleCode", True), String)
            End Get
            Set(ByVal Value As String)
                ValueRuleCode = ValueRuleCode.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Both ValuePercent and ValueAmount are stored independently; nothing here keeps them
        ''' consistent with ValueRuleCode.
        ''' </summary>
        Public Overridable Property ValuePercent As Decimal Implements IOrderCoupon.ValuePercent
            Get
                Return CType(Getter("ValuePercent"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("ValuePercent", Value)
            End Set
        End Property

        Public Overridable Property ValueAmount As Decimal Implements IOrderCoupon.ValueAmount
            Get
                Return CType(Getter("ValueAmount"), Decimal)
            End Get
            Set(ByVal Value As Decimal)
                Setter("ValueAmount", Value)
            End Set
        End Property

        Public Overridable Property OrderScopeRuleCode As ICode Implements IOrderCoupon.OrderScopeRuleCode
            Get
                Return CType(Getter("OrderScopeRuleCode"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("OrderScopeRuleCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pair pattern for OrderScopeRuleCode.
        ''' </summary>
        Public Property OrderScopeRuleCodeString() As String Implements IOrderCoupon.OrderScopeRuleCodeString
            Get
                Return CType(Getter("OrderScopeRuleCode", True), String)
            End Get
            Set(ByVal Value As String)
                OrderScopeRuleCode = OrderScopeRuleCode.List(Value).ToCodeObject()
            End Set
        End Property

        Public Overridable Property CombineWithDiscountsFlag As Boolean Implements IOrderCoupon.CombineWithDiscountsFlag
            Get
                Return CType(Getter("CombineWithDiscountsFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("CombineWithDiscountsFlag", Value)
            End Set
        End Property

        Public Overridable Property Instructions As String Implements IOrderCoupon.Instructions
            Get
                Return CType(Getter("Instructions"), String)
            End Get
            Set(ByVal Value As String)
                Setter("Instructions", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields from here through ConcurrencyId have no setters, so their values reach
        ''' the object only through the base field store.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy As String Implements IOrderCoupon.AddedBy
            Get
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn As DateTime Implements IOrderCoupon.AddedOn
            Get
                Return CType(Getter("AddedOn"), DateTime)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy As String Implements IOrderCoupon.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn As DateTime Implements IOrderCoupon.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), DateTime)
            End Get
        End Property

        ''' <summary>
        ''' CType to Int64 turns a Nothing result into 0.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId As Int64 Implements IOrderCoupon.ConcurrencyId
            Get
                Return CType(Getter("ConcurrencyId"), Int64)
            End Get
        End Property

        ''' <summary>
        ''' Related collections are fetched by key through Getter just like scalar fields.
        ''' </summary>
        Public Overridable ReadOnly Property Orders As IOrderDetails Implements IOrderCoupon.Orders
            Get
                Return CType(Getter("Orders"), IOrderDetails)
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerCoupons As ICustomerCoupons Implements IOrderCoupon.CustomerCoupons
            Get
                Return CType(Getter("CustomerCoupons"), ICustomerCoupons)
            End Get
        End Property

        ''' <summary>
        ''' Reads the Friend field directly rather than Getter, so it is not part of the field store
        ''' behind PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property IsCouponAllotedToCustomer As Boolean Implements IOrderCoupon.IsCouponAllotedToCustomer
            Get
                Return _IsCouponAllotedToCustomer
            End Get
        End Property

        Public Overridable ReadOnly Property IsOrderExistsForCoupon As Boolean Implements IOrderCoupon.IsOrderExistsForCoupon
            Get
                Return _IsOrderExistsForCoupon
            End Get
        End Property

        ''' <summary>
        ''' Related product coupons, fetched through Getter under the "ProductCoupons" key.
        ''' </summary>
        Public Overridable ReadOnly Property ProductCoupons As IProductCoupons Implements IOrderCoupon.ProductCoupons
            Get
                Return CType(Getter("ProductCoupons"), IProductCoupons)
            End Get
        End Property

        Public Overridable Property Subsystem As ICode Implements IOrderCoupon.Subsystem
            Get
                Return CType(Getter("Subsystem"), ICode)
            End Get
            Set(ByVal Value As ICode)
                Setter("Subsystem", Value)
            End Set
        End Property

        ''' <summary>
        ''' Same pair pattern; writing needs a non-Nothing Subsystem to reach its list.
        ''' </summary>
        Public Property SubsystemString() As String Implements IOrderCoupon.SubsystemString
            Get
                Return CType(Getter("Subsystem", True), String)
            End Get
            Set(ByVal Value As String)
                Subsystem = Subsystem.List(Value).ToCodeObject()
            End Set
        End Property

        ''' <summary>
        ''' Returns the plural IGLAccountMasters collection, while DeferredDiscountAccountInfo
        ''' returns a single IGLAccountMaster, so callers handle the two differently.
        ''' </summary>
        Public Overridable ReadOnly Property DiscountAccountInfo As IGLAccountMasters Implements IOrderCoupon.DiscountAccountInfo
            Get
                Return CType(Getter("DiscountAccountInfo"), IGLAccountMasters)
            End Get
        End Property

        Public Overridable Property DiscountAccount As String Implements IOrderCoupon.DiscountAccount
            Get
                Return CType(Getter("DiscountAccount"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DiscountAccount", Value)
            End Set
        End Property

        ''' <summary>
        ''' Assignment skips Setter and writes the Friend field directly, so whatever Setter does
        ''' for stored fields does not happen here.
        ''' </summary>
        Public Overridable Property CouponUsed As Int64 Implements IOrderCoupon.CouponUsed
            Get
                Return _CouponUsed
            End Get
            Set(ByVal value As Int64)
                _CouponUsed = value
            End Set
        End Property

        ''' <summary>
        ''' Plain field read and write, like CouponUsed; the property itself does no rounding.
        ''' </summary>
        Public Overridable Property CouponAmount As Double Implements IOrderCoupon.CouponAmount
            Get
                Return _CouponAmount
            End Get
            Set(ByVal value As Double)
                _CouponAmount = value
            End Set
        End Property

        ''' <summary>
        ''' Also a plain Double field; this class does not compute it from any line items.
        ''' </summary>
        Public Overridable Property LineItemTotal As Double Implements IOrderCoupon.LineItemTotal
            Get
                Return _LineItemTotal
            End Get
            Set(ByVal value As Double)
                _LineItemTotal = value
            End Set
        End Property

        Public Overridable ReadOnly Property IsProductCodeReadonly As Boolean Implements IOrderCoupon.IsProductCodeReadonly
            Get
                Return _IsProductCodeReadonly
            End Get
        End Property

        Public Overridable ReadOnly Property IsParentProductReadonly As Boolean Implements IOrderCoupon.IsParentProductReadonly
            Get
                Return _IsParentProductReadonly
            End Get
        End Property

        ''' <summary>
        ''' Returns the Friend field as stored; it is Nothing until code in this assembly assigns
        ''' it.
        ''' </summary>
        Public Overridable ReadOnly Property ValueRuleCodeList As ICodeList Implements IOrderCoupon.ValueRuleCodeList
            Get
                Return _ValueRuleCodeList
            End Get
        End Property

        ''' <summary>
        ''' Stored field; the related FreeShippingInfo is fetched separately under its own key.
        ''' </summary>
        Public Overridable Property QualifiesForFreeShippingFlag As Boolean Implements IOrderCoupon.QualifiesForFreeShippingFlag
            Get
                Return CType(Getter("QualifiesForFreeShippingFlag"), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                Setter("QualifiesForFreeShippingFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the identifier as text; FreeShippingInfo below is a separate Getter key, not a
        ''' lookup done here.
        ''' </summary>
        Public Overridable Property FreeShippingId As String Implements IOrderCoupon.FreeShippingId
            Get
                Return CType(Getter("FreeShippingId"), String)
            End Get
            Set(ByVal Value As String)
                Setter("FreeShippingId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property FreeShippingInfo As IOrderFreeShipping Implements IOrderCoupon.FreeShippingInfo
            Get
                Return CType(Getter("FreeShippingInfo"), IOrderFreeShipping)
            End Get
        End Property

        ''' <summary>
        ''' Plain account identifier string; the account object comes from
        ''' DeferredDiscountAccountInfo.
        ''' </summary>
        Public Overridable Property DeferredDiscountAccount As String Implements IOrderCoupon.DeferredDiscountAccount
            Get
                Return CType(Getter("DeferredDiscountAccount"), String)
            End Get
            Set(ByVal Value As String)
                Setter("DeferredDiscountAccount", Value)
            End Set
        End Property

        ''' <summary>
        ''' Fetched through Getter under "DeferredDiscountAccountInfo" and cast to a single
        ''' IGLAccountMaster.
        ''' </summary>
        Public Overridable ReadOnly Property DeferredDiscountAccountInfo As IGLAccountMaster Implements IOrderCoupon.DeferredDiscountAccountInfo
            Get
                Return CType(Getter("DeferredDiscountAccountInfo"), IGLAccountMaster)
            End Get
        End Property

#End Region

    End Class

End Namespace
