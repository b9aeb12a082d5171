' Exposes one order coupon record as a read-only object, typed for the IOrderCouponView interface.
' Each property reads one named column through the inherited Getter and converts the result with a
' VB conversion or a DirectCast. Every constructor passes its arguments to BusinessObject, and
' ContainerType names the list type that holds these objects. Code columns appear twice: as an
' ICode object and as a string. PropertyDescriptors builds the bindable property list in a fixed
' order for data-bound displays.
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductCatalog
Imports System.Runtime.Serialization


Namespace OrderInfo

#Region "OrderCouponView Class"

''' <summary>
''' Serializable goes together with the SerializationInfo constructor below; removing either one
''' breaks runtime serialization of these objects.
''' </summary>
<Global.System.Serializable()> _
<Global.System.ComponentModel.Description(" Order Coupon View")> _
Public Class OrderCouponView

	Inherits BusinessObject
	Implements CALNENIX.API.OrderInfo.IOrderCouponView

#Region "Business Object Code"

#Region "Constructors"
	''' <summary>
	''' Adds nothing to the implicit base constructor call, so the object starts with whatever state
	''' BusinessObject gives it by default.
	''' </summary>
	Public Sub New()
	End Sub

	''' <summary>
	''' Joins the object to a collection but passes Nothing as its row, so no column values are
	''' supplied here.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	''' <summary>
	''' Usual path for an object read from a table: the collection it belongs to plus the DataRow
	''' its properties read from.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	''' <summary>
	''' Builds the object from a schema alone, with no container or row.
	''' </summary>
	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' The runtime serializer calls this constructor when it rebuilds an object, and the base class
	''' restores the state from info.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region 'Constructors

	''' <summary>
	''' Tells the base class that OrderCouponViewList is the collection type for these objects.
	''' Change it along with that list class.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(OrderCouponViewList)
		End Get
	End Property


#End Region 'Business Object Code

	''' <summary>
	''' None of the properties has a setter, so code gets values only from the row or the serialized
	''' state behind Getter. CStr of Nothing gives Nothing.
	''' </summary>
	Public Overridable ReadOnly Property OrganizationId() As String Implements IOrderCouponView.OrganizationId
		Get
			Return CStr(Getter("OrganizationId"))
		End Get
	End Property

	Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IOrderCouponView.OrganizationUnitId
		Get
			Return CStr(Getter("OrganizationUnitId"))
		End Get
	End Property

	Public Overridable ReadOnly Property CouponCode() As String Implements IOrderCouponView.CouponCode
		Get
			Return CStr(Getter("CouponCode"))
		End Get
	End Property

	Public Overridable ReadOnly Property Description() As String Implements IOrderCouponView.Description
		Get
			Return CStr(Getter("Description"))
		End Get
	End Property

	Public Overridable ReadOnly Property StatusCode() As ICode Implements IOrderCouponView.StatusCode
		Get
			' DirectCast does not convert. Getter must return an ICode or Nothing here, and any
			' other type throws InvalidCastException.
			Return DirectCast(Getter("StatusCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Not Overridable and not part of IOrderCouponView. It passes True to Getter and converts the
	''' result with CStr, unlike the ICode property above it.
	''' </summary>
	Public ReadOnly Property StatusCodeString() As String
		Get
			Return CStr(Getter("StatusCode", True))
		End Get
	End Property

	Public Overridable ReadOnly Property StatusDescription() As String Implements IOrderCouponView.StatusDescription
		Get
			Return CStr(Getter("StatusDescription"))
		End Get
	End Property

	Public Overridable ReadOnly Property StatusDate() As System.DateTime Implements IOrderCouponView.StatusDate
		Get
			' CDate of Nothing gives the default DateTime instead of an error, so a missing value
			' cannot be told apart from that default.
			Return CDate(Getter("StatusDate"))
		End Get
	End Property

	Public Overridable ReadOnly Property CouponTypeCode() As ICode Implements IOrderCouponView.CouponTypeCode
		Get
			Return DirectCast(Getter("CouponTypeCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Same ICode-plus-string pair as StatusCode, read with Getter's True overload for the same
	''' column.
	''' </summary>
	Public ReadOnly Property CouponTypeCodeString() As String
		Get
			Return CStr(Getter("CouponTypeCode", True))
		End Get
	End Property

	Public Overridable ReadOnly Property CouponTypeDescription() As String Implements IOrderCouponView.CouponTypeDescription
		Get
			Return CStr(Getter("CouponTypeDescription"))
		End Get
	End Property

	Public Overridable ReadOnly Property MembersOnlyFlag() As Boolean Implements IOrderCouponView.MembersOnlyFlag
		Get
			' CBool of Nothing gives False, so an absent flag reads the same as a cleared one.
			Return CBool(Getter("MembersOnlyFlag"))
		End Get
	End Property

	Public Overridable ReadOnly Property EffectiveBeginDate() As System.DateTime Implements IOrderCouponView.EffectiveBeginDate
		Get
			Return CDate(Getter("EffectiveBeginDate"))
		End Get
	End Property

	Public Overridable ReadOnly Property EffectiveEndDate() As System.DateTime Implements IOrderCouponView.EffectiveEndDate
		Get
			Return CDate(Getter("EffectiveEndDate"))
		End Get
	End Property

	Public Overridable ReadOnly Property ExpirationRuleCode() As ICode Implements IOrderCouponView.ExpirationRuleCode
		Get
			Return DirectCast(Getter("ExpirationRuleCode"), ICode)
		End Get
	End Property
	''' <summary>
	''' Same pair pattern again: the ICode property above and this string property read one column.
	''' </summary>
	Public ReadOnly Property ExpirationRuleCodeString() As String
		Get
			Return CStr(Getter("ExpirationRuleCode", True))
		End Get
	End Property

	Public Overridable ReadOnly Property ExpirationRuleDescription() As String Implements IOrderCouponView.ExpirationRuleDescription
		Get
			Return CStr(Getter("ExpirationRuleDescription"))
		End Get
	End Property

	Public Overridable ReadOnly Property ExpirationNumber() As Decimal Implements IOrderCouponView.ExpirationNumber
		Get
			' CDec of Nothing gives 0, so a missing number reads as zero.
			Return CDec(Getter("ExpirationNumber"))
		End Get
	End Property

	Public Overridable ReadOnly Property CustomerExpirationDate() As System.DateTime Implements IOrderCouponView.CustomerExpirationDate
		Get
			Return CDate(Getter("CustomerExpirationDate"))
		End Get
	End Property

	Public Overridable ReadOnly Property CouponScopeRuleCode() As ICode Implements IOrderCouponView.CouponScopeRuleCode
		Get
			Return DirectCast(Getter("CouponScopeRuleCode"), ICode)
		End Get
	End Property
	Public ReadOnly Property CouponScopeRuleCodeString() As String
		Get
			Return CStr(Getter("CouponScopeRuleCode", True))
		End Get
	End Property

	Public Overridable ReadOnly Property CouponScopeRuleDescription() As String Implements IOrderCouponView.CouponScopeRuleDescription
		Get
			Return CStr(Getter("CouponScopeRuleDescription"))
		End Get
	End Property

	Public Overridable ReadOnly Property Subsystem() As String Implements IOrderCouponView.Subsystem
		Get
			Return CStr(Getter("Subsystem"))
		End Get
	End Property

	Public Overridable ReadOnly Property ParentProduct() As String Implements IOrderCouponView.ParentProduct
		Get
			Return CStr(Getter("ParentProduct"))
		End Get
	End Property

	Public Overridable ReadOnly Property ProductCode() As String Implements IOrderCouponView.ProductCode
		Get
			Return CStr(Getter("ProductCode"))
		End Get
	End Property

	Public Overridable ReadOnly Property ProductType() As ICode Implements IOrderCouponView.ProductType
		Get
			Return DirectCast(Getter("ProductType"), ICode)
		End Get
	End Property
	''' <summary>
	''' ProductType has the same ICode-plus-string pair even though its name has no Code suffix.
	''' </summary>
	Public ReadOnly Property ProductTypeString() As String
		Get
			Return CStr(Getter("ProductType", True))
		End Get
	End Property

	Public Overridable ReadOnly Property ValueRuleCode() As ICode Implements IOrderCouponView.ValueRuleCode
		Get
			Return DirectCast(Getter("ValueRuleCode"), ICode)
		End Get
	End Property
	Public ReadOnly Property ValueRuleCodeString() As String
		Get
			Return CStr(Getter("ValueRuleCode", True))
		End Get
	End Property

	Public Overridable ReadOnly Property ValueRuleDescription() As String Implements IOrderCouponView.ValueRuleDescription
		Get
			Return CStr(Getter("ValueRuleDescription"))
		End Get
	End Property

	''' <summary>
	''' ValuePercent and ValueAmount come from separate columns. Neither one is derived from the
	''' other here.
	''' </summary>
	Public Overridable ReadOnly Property ValuePercent() As Decimal Implements IOrderCouponView.ValuePercent
		Get
			Return CDec(Getter("ValuePercent"))
		End Get
	End Property

	Public Overridable ReadOnly Property ValueAmount() As Decimal Implements IOrderCouponView.ValueAmount
		Get
			Return CDec(Getter("ValueAmount"))
		End Get
	End Property

	Public Overridable ReadOnly Property OrderScopeRuleCode() As ICode Implements IOrderCouponView.OrderScopeRuleCode
		Get
			Return DirectCast(Getter("OrderScopeRuleCode"), ICode)
		End Get
	End Property
	Public ReadOnly Property OrderScopeRuleCodeString() As String
		Get
			Return CStr(Getter("OrderScopeRuleCode", True))
		End Get
	End Property

	Public Overridable ReadOnly Property OrderScopeRuleDescription() As String Implements IOrderCouponView.OrderScopeRuleDescription
		Get
			Return CStr(Getter("OrderScopeRuleDescription"))
		End Get
	End Property

	Public Overridable ReadOnly Property DiscountAccount() As String Implements IOrderCouponView.DiscountAccount
		Get
			Return CStr(Getter("DiscountAccount"))
		End Get
	End Property

	Public Overridable ReadOnly Property CombineWithDiscountsFlag() As Boolean Implements IOrderCouponView.CombineWithDiscountsFlag
		Get
			Return CBool(Getter("CombineWithDiscountsFlag"))
		End Get
	End Property

	Public Overridable ReadOnly Property Instructions() As String Implements IOrderCouponView.Instructions
		Get
			Return CStr(Getter("Instructions"))
		End Get
	End Property


	''' <summary>
	''' Shared Shadows hides the base method of the same name. A call made through BusinessObject
	''' reaches the base version, not this one.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim properties As System.ComponentModel.PropertyDescriptorCollection
		Dim expSortOrder() As String
		' ReDim(30) makes 31 slots, indexes 0 to 30, one for each of the 31 interface properties
		' below. Adding a property means enlarging this and appending its name.
		ReDim expSortOrder(30)
		Dim attributes() As Global.System.Attribute
		ReDim attributes(0)
		expSortOrder(0) = "OrganizationId"
		expSortOrder(1) = "OrganizationUnitId"
		expSortOrder(2) = "CouponCode"
		expSortOrder(3) = "Description"
		expSortOrder(4) = "StatusCode"
		expSortOrder(5) = "StatusDescription"
		expSortOrder(6) = "StatusDate"
		expSortOrder(7) = "CouponTypeCode"
		expSortOrder(8) = "CouponTypeDescription"
		expSortOrder(9) = "MembersOnlyFlag"
		expSortOrder(10) = "EffectiveBeginDate"
		expSortOrder(11) = "EffectiveEndDate"
		expSortOrder(12) = "ExpirationRuleCode"
		expSortOrder(13) = "ExpirationRuleDescription"
		expSortOrder(14) = "ExpirationNumber"
		expSortOrder(15) = "CustomerExpirationDate"
		expSortOrder(16) = "CouponScopeRuleCode"
		expSortOrder(17) = "CouponScopeRuleDescription"
		expSortOrder(18) = "Subsystem"
		expSortOrder(19) = "ParentProduct"
		expSortOrder(20) = "ProductCode"
		expSortOrder(21) = "ProductType"
		expSortOrder(22) = "ValueRuleCode"
		expSortOrder(23) = "ValueRuleDescription"
		expSortOrder(24) = "ValuePercent"
		expSortOrder(25) = "ValueAmount"
		expSortOrder(26) = "OrderScopeRuleCode"
		expSortOrder(27) = "OrderScopeRuleDescription"
		expSortOrder(28) = "DiscountAccount"
		expSortOrder(29) = "CombineWithDiscountsFlag"
		expSortOrder(30) = "Instructions"
		' Only properties marked Bindable(True) get through the attribute filter in GetProperties.
		attributes(0) = New Global.System.ComponentModel.BindableAttribute(True)
		' The descriptors come from the type App maps to IOrderCouponView, which need not be this
		' class.
		properties = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderCouponView)), attributes)
		' Sort with a name array returns a new collection: the listed names first in array order,
		' then any others alphabetically.
		Return properties.Sort(expSortOrder)
	End Function

End Class

#End Region 'OrderCouponView Class

End Namespace
