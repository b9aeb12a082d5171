' Wraps one order purchasing group record as a business object whose properties read and write
' named fields through the base class Getter and Setter. The audit fields, the concurrency id and
' Details are read-only here, while the others can be set. ContainerType links the record to the
' OrderPurchasingGroups collection, and PropertyDescriptors reports the bindable properties in a
' fixed order.
Imports System.ComponentModel

Namespace OrderInfo

	<Serializable>
	<Description("Order Purchasing Group")>
	Public Class OrderPurchasingGroup
		Inherits Core.BusinessObject
		Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup
		Public Sub New()
		End Sub
		Public Sub New(Container As Core.IBusinessObjectCollection)
			' The typed Nothing makes the call resolve to the base constructor that takes a
			' container and a DataRow, so the object starts with a container and no row.
			MyBase.New(Container, CType(Nothing, DataRow))
		End Sub
		Public Sub New(Container As Core.IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub
		Public Sub New(Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub
		''' <summary>
		''' Serialization constructor, which is what lets a formatter rebuild this Serializable
		''' object from its stored state.
		''' </summary>
		Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Tells the base class which collection type is meant to hold instances of this
				' record.
				Return GetType(OrderPurchasingGroups)
			End Get
		End Property

		Public Overridable Property OrganizationId As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.OrganizationId
			Get
				Return CStr(Getter("OrganizationId"))
			End Get
			Set(Value As String)
				Setter("OrganizationId", Value)
			End Set
		End Property
		Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.OrganizationUnitId
			Get
				Return CStr(Getter("OrganizationUnitId"))
			End Get
			Set(Value As String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property
		Public Overridable Property Description As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set(Value As String)
				Setter("Description", Value)
			End Set
		End Property
		''' <summary>
		''' The audit fields and ConcurrencyId have no setter here, so callers can only read them.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.AddedBy
			Get
				Return CStr(Getter("AddedBy"))
			End Get
		End Property
		Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.AddedOn
			Get
				Return CDate(Getter("AddedOn"))
			End Get
		End Property
		Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.ChangedBy
			Get
				Return CStr(Getter("ChangedBy"))
			End Get
		End Property
		Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.ChangedOn
			Get
				Return CDate(Getter("ChangedOn"))
			End Get
		End Property
		''' <summary>
		''' CLng raises InvalidCastException if the stored value cannot be converted to a Long.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.ConcurrencyId
			Get
				Return CLng(Getter("ConcurrencyId"))
			End Get
		End Property
		Public Overridable ReadOnly Property Details As CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.Details
			Get
				' The stored value is cast to the details interface, so a value of any other type
				' raises InvalidCastException.
				Return CType(Getter("Details"), CALNENIX.API.OrderInfo.IOrderPurchasingGroupDetails)
			End Get
		End Property

		Public Overridable Property PurchasingGroup As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.PurchasingGroup
			Get
				Return CStr(Getter("PurchasingGroup"))
			End Get
			Set(Value As String)
				Setter("PurchasingGroup", Value)
			End Set
		End Property
		Public Overridable Property ListCode As String Implements CALNENIX.API.OrderInfo.IOrderPurchasingGroup.ListCode
			Get
				Return CStr(Getter("ListCode"))
			End Get
			Set(Value As String)
				Setter("ListCode", Value)
			End Set
		End Property

		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' Takes the properties of the API type mapped to the interface, keeps those marked
			' Bindable(True) and sorts them by the listed names.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderPurchasingGroup)), New Attribute() {
								New BindableAttribute(True)}).Sort(New String() {
								"OrganizationId",
								"OrganizationUnitId",
								"Description",
								"AddedBy",
								"AddedOn",
								"ChangedBy",
								"ChangedOn",
								"ConcurrencyId",
								"PurchasingGroup",
								"ListCode"})
		End Function

	End Class
End Namespace
