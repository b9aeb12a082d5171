' Exposes one record of order-line history as typed properties, each of which fetches a named
' field through the base class Getter and casts it to the declared type. Five properties
' (ProductId, CycleBeginDate, CustomerName, ProductTypeCode, RecordType) also write back through
' Setter; the rest are read-only. The constructors only forward to BusinessObject, which owns the
' container, row, schema or serialized state the getters read from. ContainerType ties the object
' to its list type, and the shared PropertyDescriptors function returns the property descriptors
' in a fixed order for data-binding consumers.
Imports System.ComponentModel
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
	''' <summary>
	''' Serializable works together with the SerializationInfo constructor below so the runtime can
	''' rebuild instances; the Description text is what component-model tools display for the type.
	''' </summary>
	<Serializable(), Description("Order Employee History View")> _
	Public Class OrderEmployeeHistoryView
		Inherits CALNENIX.API.Core.BusinessObject
		Implements CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView

		''' <summary>
		''' Does no setup of its own; whether a row or container exists afterwards is entirely up to
		''' the BusinessObject constructor.
		''' </summary>
		Public Sub New()

			MyBase.New()

    End Sub

		''' <summary>
		''' Hands the base an explicit Nothing row, so the object is tied to a collection but starts
		''' without a DataRow of its own.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
			MyBase.New(Container, Nothing)

		End Sub

		''' <summary>
		''' Used when a collection wraps an existing DataRow; the property getters then read from
		''' that row by field name.
		''' </summary>
		Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
			MyBase.New(Container, Row)

		End Sub

		''' <summary>
		''' Builds the object from a schema alone, without a container or row.
		''' </summary>
		Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
			MyBase.New(Schema)

		End Sub

		''' <summary>
		''' Deserialization constructor; all state restoration is delegated to the base, so this
		''' class adds nothing to the serialized data.
		''' </summary>
		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)

		End Sub


		''' <summary>
		''' Reports the collection type that holds these objects; it must stay in step with
		''' OrderEmployeeHistoryViewList or container lookups in the base will use the wrong type.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType() As System.Type
			Get
				Return GetType(OrderEmployeeHistoryViewList)
			End Get
		End Property


		''' <summary>
		''' CType converts whatever Getter returns; a value that cannot become a DateTime raises
		''' InvalidCastException here rather than returning a default.
		''' </summary>
		Public Overridable ReadOnly Property OrderDate() As System.DateTime Implements IOrderEmployeeHistoryView.OrderDate
			Get
				Return CType(Getter("OrderDate"), DateTime)
			End Get
		End Property


		Public Overridable ReadOnly Property ParentProduct() As String Implements IOrderEmployeeHistoryView.ParentProduct
			Get
				Return CType(Getter("ParentProduct"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property ProductCode() As String Implements IOrderEmployeeHistoryView.ProductCode
			Get
				Return CType(Getter("ProductCode"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property Subsystem() As String Implements IOrderEmployeeHistoryView.Subsystem
			Get
				Return CType(Getter("Subsystem"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property ShortName() As String Implements IOrderEmployeeHistoryView.ShortName
			Get
				Return CType(Getter("ShortName"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property OrderNumber() As String Implements IOrderEmployeeHistoryView.OrderNumber
			Get
				Return CType(Getter("OrderNumber"), String)
			End Get
		End Property


		''' <summary>
		''' The line number is exposed as Decimal, so a whole-number value such as 3 comes back as
		''' 3D and needs an explicit conversion before it can be used as an Integer index.
		''' </summary>
		Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IOrderEmployeeHistoryView.OrderLineNumber
			Get
				Return CType(Getter("OrderLineNumber"), Decimal)
			End Get
		End Property


		''' <summary>
		''' The amount fields here and in the next two properties are typed as String, so callers
		''' must parse them before doing arithmetic; CType to String formats numeric field values
		''' using the current culture.
		''' </summary>
		Public Overridable ReadOnly Property ActualTotalAmount() As String Implements IOrderEmployeeHistoryView.ActualTotalAmount
			Get
				Return CType(Getter("ActualTotalAmount"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property OpenBalance() As String Implements IOrderEmployeeHistoryView.OpenBalance
			Get
				Return CType(Getter("OpenBalance"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property BalLessDefinitionReceipt() As String Implements IOrderEmployeeHistoryView.BalLessDefinitionReceipt
			Get
				Return CType(Getter("BalLessDefinitionReceipt"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements IOrderEmployeeHistoryView.BillMasterCustomerId
			Get
				Return CType(Getter("BillMasterCustomerId"), String)
			End Get
		End Property


		''' <summary>
		''' Conversion to Integer follows Visual Basic rules, so a stored value beyond the Integer
		''' range raises OverflowException and a fractional one is rounded.
		''' </summary>
		Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements IOrderEmployeeHistoryView.BillSubCustomerId
			Get
				Return CType(Getter("BillSubCustomerId"), Integer)
			End Get
		End Property


		Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IOrderEmployeeHistoryView.ShipMasterCustomerId
			Get
				Return CType(Getter("ShipMasterCustomerId"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IOrderEmployeeHistoryView.ShipSubCustomerId
			Get
				Return CType(Getter("ShipSubCustomerId"), Integer)
			End Get
		End Property


		Public Overridable ReadOnly Property LineStatusDescription() As String Implements IOrderEmployeeHistoryView.LineStatusDescription
			Get
				Return CType(Getter("LineStatusDescription"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property FulfillStatusDescription() As String Implements IOrderEmployeeHistoryView.FulfillStatusDescription
			Get
				Return CType(Getter("FulfillStatusDescription"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property InvoiceNumber() As String Implements IOrderEmployeeHistoryView.InvoiceNumber
			Get
				Return CType(Getter("InvoiceNumber"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property OrganizationId() As String Implements IOrderEmployeeHistoryView.OrganizationId
			Get
				Return CType(Getter("OrganizationId"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IOrderEmployeeHistoryView.OrganizationUnitId
			Get
				Return CType(Getter("OrganizationUnitId"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property FulfillStatusCode() As String Implements IOrderEmployeeHistoryView.FulfillStatusCode
			Get
				Return CType(Getter("FulfillStatusCode"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property LineStatusCode() As String Implements IOrderEmployeeHistoryView.LineStatusCode
			Get
				Return CType(Getter("LineStatusCode"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property OrderStatusCode() As String Implements IOrderEmployeeHistoryView.OrderStatusCode
			Get
				Return CType(Getter("OrderStatusCode"), String)
			End Get
		End Property


		''' <summary>
		''' Read-write; Setter stores the value under the same field name the getter reads, so both
		''' strings and the entry in PropertyDescriptors must match exactly.
		''' </summary>
		Public Overridable Property ProductId() As Long Implements IOrderEmployeeHistoryView.ProductId
			Get
				Return CType(Getter("ProductId"), Long)
			End Get
			Set(ByVal Value As Long)
				Setter("ProductId", Value)
			End Set
		End Property


		''' <summary>
		''' Writable like ProductId; the date goes to Setter without any range check in this class.
		''' </summary>
		Public Overridable Property CycleBeginDate() As System.DateTime Implements IOrderEmployeeHistoryView.CycleBeginDate
			Get
				Return CType(Getter("CycleBeginDate"), DateTime)
			End Get
			Set(ByVal Value As System.DateTime)
				Setter("CycleBeginDate", Value)
			End Set
		End Property


		''' <summary>
		''' Writable; any string, including Nothing, is passed to Setter unchanged.
		''' </summary>
		Public Overridable Property CustomerName() As String Implements IOrderEmployeeHistoryView.CustomerName
			Get
				Return CType(Getter("CustomerName"), String)
			End Get
			Set(ByVal Value As String)
				Setter("CustomerName", Value)
			End Set
		End Property


		Public Overridable ReadOnly Property AdvContractID() As Long Implements IOrderEmployeeHistoryView.AdvContractID
			Get
				Return CType(Getter("AdvContractID"), Long)
			End Get
		End Property


		Public Overridable ReadOnly Property BillLabelName() As String Implements IOrderEmployeeHistoryView.BillLabelName
			Get
				Return CType(Getter("BillLabelName"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property RateStructure() As String Implements IOrderEmployeeHistoryView.RateStructure
			Get
				Return CType(Getter("RateStructure"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property RateCode() As String Implements IOrderEmployeeHistoryView.RateCode
			Get
				Return CType(Getter("RateCode"), String)
			End Get
		End Property


		''' <summary>
		''' CType to Boolean accepts numeric values (non-zero becomes True) and the strings "True"
		''' or "False"; other strings throw InvalidCastException.
		''' </summary>
		Public Overridable ReadOnly Property IsDonationFlag() As Boolean Implements IOrderEmployeeHistoryView.IsDonationFlag
			Get
				Return CType(Getter("IsDonationFlag"), Boolean)
			End Get
		End Property


		Public Overridable ReadOnly Property IssuesArchivedFlag() As Boolean Implements IOrderEmployeeHistoryView.IssuesArchivedFlag
			Get
				Return CType(Getter("IssuesArchivedFlag"), Boolean)
			End Get
		End Property


		''' <summary>
		''' One of the few writable fields; its descriptive counterpart ProductTypeDescription is
		''' read-only and is not updated by this setter.
		''' </summary>
		Public Overridable Property ProductTypeCode() As String Implements IOrderEmployeeHistoryView.ProductTypeCode
			Get
				Return CType(Getter("ProductTypeCode"), String)
			End Get
			Set(ByVal Value As String)
				Setter("ProductTypeCode", Value)
			End Set
		End Property


		Public Overridable ReadOnly Property ProductTypeDescription() As String Implements IOrderEmployeeHistoryView.ProductTypeDescription
			Get
				Return CType(Getter("ProductTypeDescription"), String)
			End Get
		End Property


		''' <summary>
		''' Writable; no validation happens here, so any allowed values are enforced only by code
		''' outside this class.
		''' </summary>
		Public Overridable Property RecordType() As String Implements IOrderEmployeeHistoryView.RecordType
			Get
				Return CType(Getter("RecordType"), String)
			End Get
			Set(ByVal Value As String)
				Setter("RecordType", Value)
			End Set
		End Property


		Public Overridable ReadOnly Property EmployerName() As String Implements IOrderEmployeeHistoryView.EmployerName
			Get
				Return CType(Getter("EmployerName"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property OrderQuantity() As Long Implements IOrderEmployeeHistoryView.OrderQuantity
			Get
				Return CType(Getter("OrderQuantity"), Long)
			End Get
		End Property


		Public Overridable ReadOnly Property InvoiceDate() As System.DateTime Implements IOrderEmployeeHistoryView.InvoiceDate
			Get
				Return CType(Getter("InvoiceDate"), DateTime)
			End Get
		End Property


		Public Overridable ReadOnly Property EmployerMasterCustomerId() As String Implements IOrderEmployeeHistoryView.EmployerMasterCustomerId
			Get
				Return CType(Getter("EmployerMasterCustomerId"), String)
			End Get
		End Property


		Public Overridable ReadOnly Property EmployerSubCustomerId() As Integer Implements IOrderEmployeeHistoryView.EmployerSubCustomerId
			Get
				Return CType(Getter("EmployerSubCustomerId"), Integer)
			End Get
		End Property


		''' <summary>
		''' Builds an ordered list of property names and a Bindable(True) attribute, asks the
		''' application type cache for the descriptors of the type mapped to
		''' IOrderEmployeeHistoryView, and returns them sorted into that order.
		''' </summary>
		Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

			' Dim c(38) creates 39 slots, indexed 0 to 38, one per property above; a new property
			' needs a bigger bound and its own entry here, or it will not be placed among the
			' listed names.
			Dim c(38) As String
			Dim a(0) As System.Attribute

			c(0) = "OrderDate"
			c(1) = "ParentProduct"
			c(2) = "ProductCode"
			c(3) = "Subsystem"
			c(4) = "ShortName"
			c(5) = "OrderNumber"
			c(6) = "OrderLineNumber"
			c(7) = "ActualTotalAmount"
			c(8) = "OpenBalance"
			c(9) = "BalLessDefinitionReceipt"
			c(10) = "BillMasterCustomerId"
			c(11) = "BillSubCustomerId"
			c(12) = "ShipMasterCustomerId"
			c(13) = "ShipSubCustomerId"
			c(14) = "LineStatusDescription"
			c(15) = "FulfillStatusDescription"
			c(16) = "InvoiceNumber"
			c(17) = "OrganizationId"
			c(18) = "OrganizationUnitId"
			c(19) = "FulfillStatusCode"
			c(20) = "LineStatusCode"
			c(21) = "OrderStatusCode"
			c(22) = "ProductId"
			c(23) = "CycleBeginDate"
			c(24) = "CustomerName"
			c(25) = "AdvContractID"
			c(26) = "BillLabelName"
			c(27) = "RateStructure"
			c(28) = "RateCode"
			c(29) = "IsDonationFlag"
			c(30) = "IssuesArchivedFlag"
			c(31) = "ProductTypeCode"
			c(32) = "ProductTypeDescription"
			c(33) = "RecordType"
			c(34) = "EmployerName"
			c(35) = "OrderQuantity"
			c(36) = "InvoiceDate"
			c(37) = "EmployerMasterCustomerId"
			c(38) = "EmployerSubCustomerId"

			' The single-element attribute array is passed to the lookup together with the type.
			a(0) = New BindableAttribute(True)

			Dim p As ComponentModel.PropertyDescriptorCollection
			' The type is resolved through GetAPITypeForInterface instead of
			' GetType(OrderEmployeeHistoryView), so the descriptors come from whatever type the
			' application maps to the interface.
			p = Global.App.TypeCache.GetProperties( _
				Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderEmployeeHistoryView)), a)

			' Sort returns a new collection with the named descriptors first, in array order:
			' OrderDate comes first and EmployerSubCustomerId 39th, while any property missing
			' from the array follows after them.
			Return p.Sort(c)

		End Function


	End Class 

End Namespace
