' Wraps one detail record as typed properties over a business-object base class. Each property
' reads and writes a named field through the inherited Getter and Setter, converting the stored
' value with CLng, CStr, CInt, CDate or CDec. The constructors all pass straight through to the
' base class, covering an empty object, one held by a collection with or without a backing
' DataRow, one built from a schema, and deserialization. ContainerType names the collection class
' for these objects, and PropertyDescriptors gives data binding the property list in a fixed
' order.
Imports System.ComponentModel
Imports System.Data
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core

Namespace AccountingInfo
	''' <summary> Generated Class for interface: <see cref="CALNENIX.API.AccountingInfo.IFar610Detail"/></summary>
	<Serializable>
	<Description("Far610 Detail")>
	Public Class Far610Detail
		Inherits BusinessObject
		Implements CALNENIX.API.AccountingInfo.IFar610Detail
		#Region "Constructors"
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Passes Nothing as the row, so the object belongs to a container but has no backing
		''' DataRow when it is built.
		''' </summary>
		Public Sub New(Container As IBusinessObjectCollection)
			MyBase.New(Container, Nothing)
		End Sub

		Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Used during deserialization; the SerializationInfo and context are handed to the base
		''' constructor unchanged.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info,context)
		End Sub

		#End Region
		''' <summary>
		''' Reports Far610Details as the collection type that holds these objects.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType as Type
			Get
				Return GetType(Far610Details) 
			End Get
		End Property

#Region "Primary Key"
#End Region
#Region "Foreign Keys"
#End Region
		''' <summary>
		''' Every property below follows one pattern: the string key given to Getter and Setter
		''' equals the property name, and PropertyDescriptors lists the same name, so renaming a
		''' property means changing all three places together.
		''' </summary>
		<Description("Far610Master ID")>
		Public Overridable Property Far610MasterId() As Long Implements CALNENIX.API.AccountingInfo.IFar610Detail.Far610MasterId
			Get
				' CLng converts whatever Getter returns, so a stored value that cannot become a
				' Long raises InvalidCastException on read, not on write.
				Return CLng(Getter("Far610MasterId"))
			End Get
			Set(Value As Long)
				Setter("Far610MasterId", Value)
			End Set
		End Property

		<Description("Order Number")>
		Public Overridable Property OrderNumber() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.OrderNumber
			Get
				Return CStr(Getter("OrderNumber"))
			End Get
			Set(Value As String)
				Setter("OrderNumber", Value)
			End Set
		End Property

		<Description("Order Line Number")>
		Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.AccountingInfo.IFar610Detail.OrderLineNumber
			Get
				' The same conversion rule applies with CInt, and a value outside the Integer
				' range raises OverflowException on read.
				Return CInt(Getter("OrderLineNumber"))
			End Get
			Set(Value As Integer)
				Setter("OrderLineNumber", Value)
			End Set
		End Property

		<Description("Ship Master Customer ID")>
		Public Overridable Property ShipMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.ShipMasterCustomerId
			Get
				Return CStr(Getter("ShipMasterCustomerId"))
			End Get
			Set(Value As String)
				Setter("ShipMasterCustomerId", Value)
			End Set
		End Property

		<Description("Ship Sub Customer ID")>
		Public Overridable Property ShipSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IFar610Detail.ShipSubCustomerId
			Get
				Return CInt(Getter("ShipSubCustomerId"))
			End Get
			Set(Value As Integer)
				Setter("ShipSubCustomerId", Value)
			End Set
		End Property

		<Description("Invoice Number")>
		Public Overridable Property InvoiceNumber() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.InvoiceNumber
			Get
				Return CStr(Getter("InvoiceNumber"))
			End Get
			Set(Value As String)
				Setter("InvoiceNumber", Value)
			End Set
		End Property

		<Description("Invoice Date")>
		Public Overridable Property InvoiceDate() As Date Implements CALNENIX.API.AccountingInfo.IFar610Detail.InvoiceDate
			Get
				' CDate follows the same rule, so a stored value that cannot become a Date raises
				' an error on read.
				Return CDate(Getter("InvoiceDate"))
			End Get
			Set(Value As Date)
				Setter("InvoiceDate", Value)
			End Set
		End Property

		<Description("Due Date")>
		Public Overridable Property DueDate() As Date Implements CALNENIX.API.AccountingInfo.IFar610Detail.DueDate
			Get
				Return CDate(Getter("DueDate"))
			End Get
			Set(Value As Date)
				Setter("DueDate", Value)
			End Set
		End Property

		<Description("Product ID")>
		Public Overridable Property ProductId() As Long Implements CALNENIX.API.AccountingInfo.IFar610Detail.ProductId
			Get
				Return CLng(Getter("ProductId"))
			End Get
			Set(Value As Long)
				Setter("ProductId", Value)
			End Set
		End Property

		<Description("Parent Product")>
		Public Overridable Property ParentProduct() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.ParentProduct
			Get
				Return CStr(Getter("ParentProduct"))
			End Get
			Set(Value As String)
				Setter("ParentProduct", Value)
			End Set
		End Property

		<Description("Product ID")>
		Public Overridable Property ProductCode() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.ProductCode
			Get
				Return CStr(Getter("ProductCode"))
			End Get
			Set(Value As String)
				Setter("ProductCode", Value)
			End Set
		End Property

		<Description("Subsystem")>
		Public Overridable Property Subsystem() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.Subsystem
			Get
				Return CStr(Getter("Subsystem"))
			End Get
			Set(Value As String)
				Setter("Subsystem", Value)
			End Set
		End Property

		<Description("Description")>
		Public Overridable Property Description() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.Description
			Get
				Return CStr(Getter("Description"))
			End Get
			Set(Value As String)
				Setter("Description", Value)
			End Set
		End Property

		<Description("PO Number")>
		Public Overridable Property PONumber() As String Implements CALNENIX.API.AccountingInfo.IFar610Detail.PONumber
			Get
				Return CStr(Getter("PONumber"))
			End Get
			Set(Value As String)
				Setter("PONumber", Value)
			End Set
		End Property

		<Description("Base Balance Amount")>
		Public Overridable Property BaseBalanceAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IFar610Detail.BaseBalanceAmount
			Get
				' The Decimal type keeps the balance exact, so no binary rounding happens on the
				' way in or out.
				Return CDec(Getter("BaseBalanceAmount"))
			End Get
			Set(Value As Decimal)
				Setter("BaseBalanceAmount", Value)
			End Set
		End Property

		#Region "Descriptors"

		''' <summary>
		''' Builds the descriptor collection used for data binding from the API type resolved for
		''' IFar610Detail, then reorders it with the name list below.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
			' A bound of 14 gives 15 slots, indices 0 through 14, one for each property; adding a
			' property needs both a larger bound and a new entry.
			Dim values(14) As String
			Dim attributes(0) As Attribute

			values(0) = "Far610MasterId"
			values(1) = "OrderNumber"
			values(2) = "OrderLineNumber"
			values(3) = "ShipMasterCustomerId"
			values(4) = "ShipSubCustomerId"
			values(5) = "InvoiceNumber"
			values(6) = "InvoiceDate"
			values(7) = "DueDate"
			values(8) = "ProductId"
			values(9) = "ParentProduct"
			values(10) = "ProductCode"
			values(11) = "Subsystem"
			values(12) = "Description"
			values(13) = "PONumber"
			values(14) = "BaseBalanceAmount"

			' This single attribute is the filter handed to GetProperties, so only bindable
			' properties are requested.
			attributes(0) = New BindableAttribute(True)
			' PropertyDescriptorCollection.Sort puts the listed names first, in array order. Any
			' other property that comes back follows them in alphabetical order.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IFar610Detail)), attributes).Sort(values)
		End Function

		#End Region
	End Class
End Namespace
