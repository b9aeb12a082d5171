' Wraps one BIS_LAST_CUSTOMER record as a bindable business object. Each typed property reads or
' writes a named value through the base class Getter and Setter, and those names match the Name
' entries of the schema that BusinessIntelligenceLastCustomers builds. ContainerType ties each
' item to that collection class. The shared PropertyDescriptors is the method the collection finds
' by reflection when a binder asks for a fixed column order.
Option Explicit On
Option Infer Off
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.BusinessIntelligenceSystemInfo

Namespace BusinessIntelligenceSystemInfo

	<Serializable(), _
	 Description("Business Intelligence System Last Customer")> _
	Public Class BusinessIntelligenceLastCustomer
		Inherits Core.BusinessObject
		Implements IBusinessIntelligenceLastCustomer

		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing as the row, so the object starts with no backing DataRow; the next
		''' overload instead wraps a row the container already holds.
		''' </summary>
		Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As Core.ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Deserialization constructor, which the runtime uses when it rebuilds an instance from
		''' SerializationInfo; the base class restores the state.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
			ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.new(info, context)
		End Sub

		''' <summary>
		''' Names the collection class that owns items of this type, which ties item and list
		''' together.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				Return GetType(BusinessIntelligenceLastCustomers)
			End Get
		End Property

		''' <summary>
		''' Has no setter, so callers cannot assign the key through this class, even though the
		''' schema marks it required with a range of 0 to 999999999999.
		''' </summary>
		Public Overridable ReadOnly Property ControlKey() As Long _
			Implements IBusinessIntelligenceLastCustomer.ControlKey
			Get
				' Option Strict forces the explicit CType, because Getter returns an untyped value
				' that must become a Long here.
				Return CType(Getter("ControlKey"), Long)
			End Get
		End Property

		Public Overridable Property OrderNumber() As String _
			Implements IBusinessIntelligenceLastCustomer.OrderNumber
			Get
				Return CType(Getter("OrderNumber"), String)
			End Get
			Set(ByVal Value As String)
				Setter("OrderNumber", Value)
			End Set
		End Property

		Public Overridable Property OrderDate() As DateTime _
			Implements IBusinessIntelligenceLastCustomer.OrderDate
			Get
				Return CType(Getter("OrderDate"), DateTime)
			End Get
			Set(ByVal Value As DateTime)
				Setter("OrderDate", Value)
			End Set
		End Property

		Public Overridable Property BaseTotalAmount() As Decimal _
			Implements IBusinessIntelligenceLastCustomer.BaseTotalAmount
			Get
				Return CType(Getter("BaseTotalAmount"), Decimal)
			End Get
			Set(ByVal Value As Decimal)
				Setter("BaseTotalAmount", Value)
			End Set
		End Property

		Public Overridable Property ParentProduct() As String _
			Implements IBusinessIntelligenceLastCustomer.ParentProduct
			Get
				Return CType(Getter("ParentProduct"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ParentProduct", Value)
			End Set
		End Property

		Public Overridable Property ProductCode() As String _
			Implements IBusinessIntelligenceLastCustomer.ProductCode
			Get
				Return CType(Getter("ProductCode"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ProductCode", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId() As String _
			Implements IBusinessIntelligenceLastCustomer.MasterCustomerId
			Get
				Return CType(Getter("MasterCustomerId"), String)
			End Get
			Set(ByVal Value As String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		Public Overridable Property SubCustomerId() As Integer _
			Implements IBusinessIntelligenceLastCustomer.SubCustomerId
			Get
				Return CType(Getter("SubCustomerId"), Integer)
			End Get
			Set(ByVal Value As Integer)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property LastFirstName() As String _
			Implements IBusinessIntelligenceLastCustomer.LastFirstName
			Get
				Return CType(Getter("LastFirstName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("LastFirstName", Value)
			End Set
		End Property

		''' <summary>
		''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId are get-only here; the schema
		''' still declares their columns, required flags and defaults.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy() As String _
			Implements IBusinessIntelligenceLastCustomer.AddedBy
			Get
				Return CType(Getter("AddedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property AddedOn() As DateTime _
			Implements IBusinessIntelligenceLastCustomer.AddedOn
			Get
				Return CType(Getter("AddedOn"), DateTime)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedBy() As String _
			Implements IBusinessIntelligenceLastCustomer.ChangedBy
			Get
				Return CType(Getter("ChangedBy"), String)
			End Get
		End Property

		Public Overridable ReadOnly Property ChangedOn() As DateTime _
			Implements IBusinessIntelligenceLastCustomer.ChangedOn
			Get
				Return CType(Getter("ChangedOn"), DateTime)
			End Get
		End Property

		Public Overridable ReadOnly Property ConcurrencyId() As Long _
			Implements IBusinessIntelligenceLastCustomer.ConcurrencyId
			Get
				Return CType(Getter("ConcurrencyId"), Long)
			End Get
		End Property

		''' <summary>
		''' Builds the descriptor set that data binding uses, keeping only Bindable(True) properties
		''' of the resolved API type and putting them in a fixed display order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' An upper bound of 13 gives 14 slots, one for each property below; adding a property
			' means raising this bound and adding a name.
			Dim ListOrder(13) As String
			Dim Attributes(0) As System.Attribute

			ListOrder(0) = "ControlKey"
			ListOrder(1) = "OrderNumber"
			ListOrder(2) = "OrderDate"
			ListOrder(3) = "BaseTotalAmount"
			ListOrder(4) = "ParentProduct"
			ListOrder(5) = "ProductCode"
			ListOrder(6) = "MasterCustomerId"
			ListOrder(7) = "SubCustomerId"
			ListOrder(8) = "LastFirstName"
			ListOrder(9) = "AddedBy"
			ListOrder(10) = "AddedOn"
			ListOrder(11) = "ChangedBy"
			ListOrder(12) = "ChangedOn"
			ListOrder(13) = "ConcurrencyId"

			Attributes(0) = New System.ComponentModel.BindableAttribute(True)
			' The type comes from App.GetAPITypeForInterface rather than GetType(Me), so
			' descriptors reflect whatever class the app maps to the interface, and Sort puts them
			' in the ListOrder sequence.
			PropertyDescriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IBusinessIntelligenceLastCustomer)), Attributes).Sort(ListOrder)

		End Function

	End Class

End Namespace
