' Presents one customer-coupon record as read-only typed properties on top of BusinessObject,
' implementing IOrderCustomerCouponView. Each getter reads its field by name through the inherited
' Getter and casts the result, so the class keeps no values of its own. Code-valued fields come in
' pairs: one property returns the ICode object, and a companion String property reads the same
' field with Getter's extra True argument to give text. The constructors only forward to the base,
' and the shared PropertyDescriptors gives data binders the bindable properties in a fixed order.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared
Imports System.Data
Imports System.ComponentModel

Namespace OrderInfo

<Serializable(), System.ComponentModel.Description("Order Customer Coupon View")> _
Public Class OrderCustomerCouponView
	Inherits BusinessObject
	Implements API.OrderInfo.IOrderCustomerCouponView

	Public Sub New()
		MyBase.New()

	End Sub

	''' <summary>
	''' Attaches the new item to a container collection with no backing row; the base receives
	''' Nothing for the row argument.
	''' </summary>
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor: the runtime calls it when rebuilding an instance from a
	''' serialized stream, and it passes info and context straight to the base.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			Return GetType(OrderCustomerCouponViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property OrganizationId() As String Implements API.OrderInfo.IOrderCustomerCouponView.OrganizationId
		Get
			Return CType(Getter("OrganizationId"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property OrganizationUnitId() As String Implements API.OrderInfo.IOrderCustomerCouponView.OrganizationUnitId
		Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property CouponCode() As String Implements API.OrderInfo.IOrderCustomerCouponView.CouponCode
		Get
			Return CType(Getter("CouponCode"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property Description() As String Implements API.OrderInfo.IOrderCustomerCouponView.Description
		Get
			Return CType(Getter("Description"), String)
		End Get
	End Property

	''' <summary>
	''' If Getter returns Nothing, CType gives Date.MinValue here rather than failing; the Integer,
	''' Boolean and Long getters below likewise give 0 or False for Nothing.
	''' </summary>
	Public Overridable ReadOnly Property EffectiveBeginDate() As Date Implements API.OrderInfo.IOrderCustomerCouponView.EffectiveBeginDate
		Get
			Return CType(Getter("EffectiveBeginDate"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property EffectiveEndDate() As Date Implements API.OrderInfo.IOrderCustomerCouponView.EffectiveEndDate
		Get
			Return CType(Getter("EffectiveEndDate"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property StatusCode() As ICode Implements API.OrderInfo.IOrderCustomerCouponView.StatusCode
		Get
			Return CType(Getter("StatusCode"), ICode)
		End Get
	End Property

	''' <summary>
	''' Companion to StatusCode: it reads the same field with True as the second Getter argument and
	''' casts to String; having no Implements clause, it is reachable only through this class, not
	''' the interface.
	''' </summary>
	Public ReadOnly Property StatusCodeString() As String
		Get
			Return CType(Getter("StatusCode", True), String)
		End Get
	End Property

	Public Overridable ReadOnly Property CouponTypeCode() As ICode Implements API.OrderInfo.IOrderCustomerCouponView.CouponTypeCode
		Get
			Return CType(Getter("CouponTypeCode"), ICode)
		End Get
	End Property

	Public ReadOnly Property CouponTypeCodeString() As String
		Get
			Return CType(Getter("CouponTypeCode", True), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ProductCode() As String Implements API.OrderInfo.IOrderCustomerCouponView.ProductCode
		Get
			Return CType(Getter("ProductCode"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ExpirationRuleCode() As ICode Implements API.OrderInfo.IOrderCustomerCouponView.ExpirationRuleCode
		Get
			Return CType(Getter("ExpirationRuleCode"), ICode)
		End Get
	End Property

	Public ReadOnly Property ExpirationRuleCodeString() As String
		Get
			Return CType(Getter("ExpirationRuleCode", True), String)
		End Get
	End Property

	Public Overridable ReadOnly Property OrderScopeRuleCode() As ICode Implements API.OrderInfo.IOrderCustomerCouponView.OrderScopeRuleCode
		Get
			Return CType(Getter("OrderScopeRuleCode"), ICode)
		End Get
	End Property

	Public ReadOnly Property OrderScopeRuleCodeString() As String
		Get
			Return CType(Getter("OrderScopeRuleCode", True), String)
		End Get
	End Property

	Public Overridable ReadOnly Property MasterCustomerId() As String Implements API.OrderInfo.IOrderCustomerCouponView.MasterCustomerId
		Get
			Return CType(Getter("MasterCustomerId"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property SubCustomerId() As Integer Implements API.OrderInfo.IOrderCustomerCouponView.SubCustomerId
		Get
			Return CType(Getter("SubCustomerId"), Integer)
		End Get
	End Property

	Public Overridable ReadOnly Property MembersOnlyFlag() As Boolean Implements API.OrderInfo.IOrderCustomerCouponView.MembersOnlyFlag
		Get
			Return CType(Getter("MembersOnlyFlag"), Boolean)
		End Get
	End Property

	Public Overridable ReadOnly Property CustomerExpirationDate() As Date Implements API.OrderInfo.IOrderCustomerCouponView.CustomerExpirationDate
		Get
			Return CType(Getter("CustomerExpirationDate"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property AvailableQuantity() As Long Implements API.OrderInfo.IOrderCustomerCouponView.AvailableQuantity
		Get
			Return CType(Getter("AvailableQuantity"), Long)
		End Get
	End Property

	''' <summary>
	''' Builds the descriptor list for binding from the concrete API type mapped to
	''' IOrderCustomerCouponView, keeping only properties that carry BindableAttribute(True).
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		Dim properties() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
		Dim collection As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderCustomerCouponView)), properties)
		' PropertyDescriptorCollection.Sort with a name array puts the named properties first in
		' that order, so OrganizationId comes first and AvailableQuantity sixteenth; any other
		' descriptors follow in the default sorted order.
		Return collection.Sort(New String() {"OrganizationId", "OrganizationUnitId", "CouponCode", "Description", "EffectiveBeginDate", "EffectiveEndDate", _
												"StatusCode", "CouponTypeCode", "ProductCode", "ExpirationRuleCode", "OrderScopeRuleCode", "MasterCustomerId", "SubCustomerId", "MembersOnlyFlag", _
												"CustomerExpirationDate", "AvailableQuantity"})
	End Function


End Class

End Namespace
