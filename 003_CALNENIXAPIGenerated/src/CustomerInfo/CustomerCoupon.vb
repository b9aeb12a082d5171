' CustomerCoupon is a serializable business object for one coupon held by a customer, exposing its
' fields through the ICustomerCoupon interface. No property keeps its own storage: every accessor
' passes a field name string to the inherited Getter or Setter and casts the result, so each name
' must match a field the base class knows. ContainerType ties each instance to the CustomerCoupons
' collection type. The shared PropertyDescriptors function gives binding code the bindable
' properties of the type registered for ICustomerCoupon, in a fixed display order.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
<Serializable()> _
<Description("Customer Coupon")> _
Public Class CustomerCoupon
	Inherits BusinessObject
	Implements ICustomerCoupon

	Public Sub New()
		MyBase.new()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the base gets a container but no backing data row; the
	''' overload below supplies both.
	''' </summary>
	Public Sub New(ByVal Container as IBusinessObjectCollection)
		MyBase.new(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema as ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' The Serializable attribute needs this deserialization constructor, and it hands the stored
	''' state to the base to restore.
	''' </summary>
	Public Sub New(ByVal info as System.Runtime.Serialization.SerializationInfo, ByVal context as System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			' Tells the base which collection type holds instances of this class.
			return GetType(CustomerCoupons)
		End Get
	End Property

		Public Overridable Property OrganizationId() As String Implements ICustomerCoupon.OrganizationId
			Get
				' The string given to Getter and Setter is the field key, and renaming the
				' property without changing this string leaves it reading the old field.
				Return CType(Getter("OrganizationId"),String)
			End Get
			Set
				Setter("OrganizationId",Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId() As String Implements ICustomerCoupon.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"),String)
			End Get
			Set
				Setter("OrganizationUnitId",Value)
			End Set
		End Property

		Public Overridable Property CouponId() As Int64 Implements ICustomerCoupon.CouponId
			Get
				' Getter returns Object, and CType turns a Nothing result into 0 for value types
				' such as Int64, Integer and Decimal.
				Return CType(Getter("CouponId"),Int64)
			End Get
			Set
				Setter("CouponId",Value)
			End Set
		End Property

		Public Overridable Property CouponCode() As String Implements ICustomerCoupon.CouponCode
			Get
				Return CType(Getter("CouponCode"),String)
			End Get
			Set
				Setter("CouponCode",Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String Implements ICustomerCoupon.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"),String)
			End Get
			Set
				Setter("MasterCustomerId",Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer Implements ICustomerCoupon.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"),Integer)
			End Get
			Set
				Setter("SubCustomerId",Value)
			End Set
		End Property

		Public Overridable Property OriginalOrderNumber() As String Implements ICustomerCoupon.OriginalOrderNumber
			Get
				Return CType(Getter("OriginalOrderNumber"),String)
			End Get
			Set
				Setter("OriginalOrderNumber",Value)
			End Set
		End Property

		Public Overridable Property OriginalOrderLineNumber() As Decimal Implements ICustomerCoupon.OriginalOrderLineNumber
			Get
				Return CType(Getter("OriginalOrderLineNumber"),Decimal)
			End Get
			Set
				Setter("OriginalOrderLineNumber",Value)
			End Set
		End Property

		Public Overridable Property TargetOrderNumber() As String Implements ICustomerCoupon.TargetOrderNumber
			Get
				Return CType(Getter("TargetOrderNumber"),String)
			End Get
			Set
				Setter("TargetOrderNumber",Value)
			End Set
		End Property

		Public Overridable Property TargetOrderLineNumber() As Decimal Implements ICustomerCoupon.TargetOrderLineNumber
			Get
				Return CType(Getter("TargetOrderLineNumber"),Decimal)
			End Get
			Set
				Setter("TargetOrderLineNumber",Value)
			End Set
		End Property

		Public Overridable Property StatusCode() As ICode Implements ICustomerCoupon.StatusCode
			Get
				' The value is an ICode object, and StatusCodeString below gives a string view of
				' the same field.
				Return CType(Getter("StatusCode"),ICode)
			End Get
			Set
				Setter("StatusCode",Value)
			End Set
		End Property

	Public Property StatusCodeString() As String
		Get
			' Reads the same StatusCode field through the Getter overload that takes True as a
			' second argument, and casts the result to String.
			Return CType(Getter("StatusCode", True),String)
		End Get
		Set(ByVal Value As String)
			' Looks up the string in the list reached from the current StatusCode and stores the
			' matching code object. StatusCode must already hold a value, because calling List on
			' Nothing throws.
			StatusCode = StatusCode.List(Value).ToCodeObject()
		End Set
	End Property


		Public Overridable Property StatusDate() As Date Implements ICustomerCoupon.StatusDate
			Get
				' A Nothing result becomes the default Date value, not an error.
				Return CType(Getter("StatusDate"),Date)
			End Get
			Set
				Setter("StatusDate",Value)
			End Set
		End Property

		Public Overridable Property ExpirationDate() As Date Implements ICustomerCoupon.ExpirationDate
			Get
				Return CType(Getter("ExpirationDate"),Date)
			End Get
			Set
				Setter("ExpirationDate",Value)
			End Set
		End Property

	''' <summary>
	''' The audit and concurrency fields have no setter, so callers can read them but can't assign
	''' them through this class.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements ICustomerCoupon.AddedBy
		Get
			Return CType(Getter("AddedBy"),String)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements ICustomerCoupon.AddedOn
		Get
			Return CType(Getter("AddedOn"),Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements ICustomerCoupon.ChangedBy
		Get
			Return CType(Getter("ChangedBy"),String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements ICustomerCoupon.ChangedOn
		Get
			Return CType(Getter("ChangedOn"),Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Int64 Implements ICustomerCoupon.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"),Int64)
		End Get
	End Property

	''' <summary>
	''' Related order details are read through Getter under the key "Orders", and this property is
	''' left out of the ordered list in PropertyDescriptors.
	''' </summary>
	Public Overridable ReadOnly Property Orders() As CALNENIX.API.OrderInfo.IOrderDetails Implements ICustomerCoupon.Orders
		Get
			Return CType(Getter("Orders"),CALNENIX.API.OrderInfo.IOrderDetails)
		End Get
	End Property

	''' <summary>
	''' Shadows hides the base member of the same name, so the result depends on the type it is
	''' called through.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		' These names set the display order. PropertyDescriptorCollection.Sort puts the listed
		' properties first in this order and sorts any others alphabetically after them.
		Dim arrOrder() As String = { _ 
			"OrganizationId", _
			"OrganizationUnitId", _
			"CouponId", _
			"CouponCode", _
			"MasterCustomerId", _
			"SubCustomerId", _
			"OriginalOrderNumber", _
			"OriginalOrderLineNumber", _
			"TargetOrderNumber", _
			"TargetOrderLineNumber", _
			"StatusCode", _
			"StatusDate", _
			"ExpirationDate", _
			"AddedBy", _
			"AddedOn", _
			"ChangedBy", _
			"ChangedOn", _
			"ConcurrencyId"}
		Dim arrAttr(0) As Attribute
		arrAttr(0) = New BindableAttribute(true)
		' Only properties marked Bindable(true) are returned. They are read from the type App maps
		' to ICustomerCoupon, not from this class.
		Dim pdc as PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(ICustomerCoupon)), arrAttr)
		' Assigning to the function name sets the return value.
		PropertyDescriptors = pdc.Sort(arrOrder)
	End Function

	End Class
	End Namespace
