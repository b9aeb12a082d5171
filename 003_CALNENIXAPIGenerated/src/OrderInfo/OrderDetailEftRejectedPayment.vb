' Represents one rejected EFT payment record as a BusinessObject whose typed properties all read
' and write through the base Getter and Setter, keyed by the property name as a string. The audit
' fields, ConcurrencyId and the Details child list have getters only. ContainerType ties instances
' to the OrderDetailEftRejectedPayments collection type, and the shared PropertyDescriptors
' supplies the bindable properties in a fixed order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace OrderInfo
<Serializable, DescriptionAttribute("Order Detail Eft Rejected Pymt")>
Public Class OrderDetailEftRejectedPayment
	Inherits BusinessObject
	Implements IOrderDetailEftRejectedPayment

 #Region " Public Methods "

	''' <summary>
	''' Each constructor only forwards to the matching BusinessObject constructor, so the base class
	''' alone decides what starting empty, in a container, from a DataRow or from a schema means.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	
	Public Sub New(ByVal Container As IBusinessObjectCollection)
		MyBase.new(Container)
	End Sub
	
	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.new(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.new(Schema)
	End Sub
	
	''' <summary>
	''' Has the signature the serialization runtime calls when restoring an ISerializable object,
	''' and hands the stored state to the base class.
	''' </summary>
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.New(info, context)
	End Sub

#End Region

#Region " Public Properties "

	''' <summary>
	''' Overrides the base member to name OrderDetailEftRejectedPayments as the collection type that
	''' holds this object.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As Type
		Get
			Return GetType(OrderDetailEftRejectedPayments)
		End Get
	End Property
#Region " Properties "
	''' <summary>
	''' Every property below follows this pattern: the string given to Getter and Setter must equal
	''' the property name, and CType turns a stored Nothing into 0 for the numeric types and
	''' DateTime.MinValue for dates, while strings stay Nothing.
	''' </summary>
	Public Overridable Property [OrderDetailEftRejectedPymtId]() As System.Int64 Implements IOrderDetailEftRejectedPayment.OrderDetailEftRejectedPymtId
		Get
			Return CType(Getter("OrderDetailEftRejectedPymtId"),System.Int64)
		End Get
		Set( ByVal Value As System.Int64)
			Setter("OrderDetailEftRejectedPymtId", Value)
		End Set
	End Property

	Public Overridable Property [OrderNumber]() As System.String Implements IOrderDetailEftRejectedPayment.OrderNumber
		Get
			Return CType(Getter("OrderNumber"),System.String)
		End Get
		Set( ByVal Value As System.String)
			Setter("OrderNumber", Value)
		End Set
	End Property

	Public Overridable Property [OrderLineNumber]() As System.Int32 Implements IOrderDetailEftRejectedPayment.OrderLineNumber
		Get
			Return CType(Getter("OrderLineNumber"),System.Int32)
		End Get
		Set( ByVal Value As System.Int32)
			Setter("OrderLineNumber", Value)
		End Set
	End Property

	Public Overridable Property [DueDate]() As System.DateTime Implements IOrderDetailEftRejectedPayment.DueDate
		Get
			Return CType(Getter("DueDate"),System.DateTime)
		End Get
		Set( ByVal Value As System.DateTime)
			Setter("DueDate", Value)
		End Set
	End Property

	Public Overridable Property [DueAmount]() As System.String Implements IOrderDetailEftRejectedPayment.DueAmount
		Get
			Return CType(Getter("DueAmount"),System.String)
		End Get
		Set( ByVal Value As System.String)
			Setter("DueAmount", Value)
		End Set
	End Property

	Public Overridable Property [CustomerEftInfoId]() As System.Int64 Implements IOrderDetailEftRejectedPayment.CustomerEftInfoId
		Get
			Return CType(Getter("CustomerEftInfoId"),System.Int64)
		End Get
		Set( ByVal Value As System.Int64)
			Setter("CustomerEftInfoId", Value)
		End Set
	End Property

	Public Overridable Property [RejectedPymtCollectionAttempts]() As System.Int32 Implements IOrderDetailEftRejectedPayment.RejectedPymtCollectionAttempts
		Get
			Return CType(Getter("RejectedPymtCollectionAttempts"),System.Int32)
		End Get
		Set( ByVal Value As System.Int32)
			Setter("RejectedPymtCollectionAttempts", Value)
		End Set
	End Property

	Public Overridable Property [OrderPaymentScheduleNumber]() As System.Int64 Implements IOrderDetailEftRejectedPayment.OrderPaymentScheduleNumber
		Get
			Return CType(Getter("OrderPaymentScheduleNumber"),System.Int64)
		End Get
		Set( ByVal Value As System.Int64)
			Setter("OrderPaymentScheduleNumber", Value)
		End Set
	End Property

	Public Overridable Property [OrderPaymentScheduleSeq]() As System.Int32 Implements IOrderDetailEftRejectedPayment.OrderPaymentScheduleSeq
		Get
			Return CType(Getter("OrderPaymentScheduleSeq"),System.Int32)
		End Get
		Set( ByVal Value As System.Int32)
			Setter("OrderPaymentScheduleSeq", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy through ConcurrencyId have no setter, so code using this type can read them but not
	''' assign them.
	''' </summary>
	Public Overridable ReadOnly Property [AddedBy]() As System.String Implements IOrderDetailEftRejectedPayment.AddedBy
		Get
			Return CType(Getter("AddedBy"),System.String)
		End Get
	End Property

	Public Overridable ReadOnly Property [AddedOn]() As System.DateTime Implements IOrderDetailEftRejectedPayment.AddedOn
		Get
			Return CType(Getter("AddedOn"),System.DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property [ChangedBy]() As System.String Implements IOrderDetailEftRejectedPayment.ChangedBy
		Get
			Return CType(Getter("ChangedBy"),System.String)
		End Get
	End Property

	Public Overridable ReadOnly Property [ChangedOn]() As System.DateTime Implements IOrderDetailEftRejectedPayment.ChangedOn
		Get
			Return CType(Getter("ChangedOn"),System.DateTime)
		End Get
	End Property

	Public Overridable ReadOnly Property [ConcurrencyId]() As System.String Implements IOrderDetailEftRejectedPayment.ConcurrencyId
		Get
			Return CType(Getter("ConcurrencyId"),System.String)
		End Get
	End Property

	''' <summary>
	''' Details is absent from the name list in PropertyDescriptors.
	''' </summary>
	Public Overridable ReadOnly Property [Details]() As IOrderDetailEftRejectedPaymentDetails Implements IOrderDetailEftRejectedPayment.Details
		Get
			Return CType(Getter("Details"),IOrderDetailEftRejectedPaymentDetails)
		End Get
	End Property
#End Region
#End Region

#Region " Shared Methods "

	''' <summary>
	''' Keeps only properties marked Bindable(True) on the type App resolves for the interface, then
	''' orders them by the list below.
	''' </summary>
	Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
		' An upper bound of 13 gives 14 slots, indices 0 to 13, so adding a name here means
		' raising the bound too.
		Dim OrderedProperties(13) as String
		OrderedProperties(0) = "OrderDetailEftRejectedPymtId"
		OrderedProperties(1) = "OrderNumber"
		OrderedProperties(2) = "OrderLineNumber"
		OrderedProperties(3) = "DueDate"
		OrderedProperties(4) = "DueAmount"
		OrderedProperties(5) = "CustomerEftInfoId"
		OrderedProperties(6) = "RejectedPymtCollectionAttempts"
		OrderedProperties(7) = "OrderPaymentScheduleNumber"
		OrderedProperties(8) = "OrderPaymentScheduleSeq"
		OrderedProperties(9) = "AddedBy"
		OrderedProperties(10) = "AddedOn"
		OrderedProperties(11) = "ChangedBy"
		OrderedProperties(12) = "ChangedOn"
		OrderedProperties(13) = "ConcurrencyId"
		Dim attrs() as Attribute = { New BindableAttribute(True) }
		' Sort with a name array puts the named properties first in array order and the rest after
		' them in default order, so a bindable property missing from the array still appears, at
		' the end.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IOrderDetailEftRejectedPayment)), attrs).Sort(OrderedProperties)
	End Function
#End Region

End Class
End Namespace
