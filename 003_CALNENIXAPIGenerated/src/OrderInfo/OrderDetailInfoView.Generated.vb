' Exposes one read-only record of order detail data as a business object. Each property asks the
' base class's Getter for a named field and converts the result to the type that
' IOrderDetailInfoView declares. Option Strict On forbids implicit narrowing, so every getter
' converts explicitly with CStr, CDec, CDate, CLng, CInt or CType. Instances can be built
' standalone, inside a container collection, from a schema or by deserialization, and
' ContainerType names OrderDetailInfoViewList as the list type that holds them. The shared
' PropertyDescriptors function hands data binding the interface's properties in a fixed order.
Option Strict On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.AccountingInfo

Namespace OrderInfo
	''' <summary>
	''' Serializable pairs with the SerializationInfo constructor below, and the Description text is
	''' exposed through System.ComponentModel to designers and other tools that read it.
	''' </summary>
	<Serializable(), Description("Order Detail Info View")> _
	Public Class OrderDetailInfoView 
		Inherits BusinessObject 
		Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView

#Region "Constructors"

		''' <summary>
		''' Builds an object with no container and no row, leaving all setup to the parameterless
		''' base constructor.
		''' </summary>
		Public Sub New()
			Call MyBase.New()
		End Sub

		Public Sub New(ByVal Container As IBusinessObjectCollection)
			' Passes Nothing as the row, so only the container is set here; use the two-argument
			' overload to attach a DataRow at construction.
			MyBase.New(Container, Nothing)
		End Sub

		''' <summary>
		''' Attaches the container and the DataRow in one base call.
		''' </summary>
		Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
			MyBase.New(Container, Row)
		End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' Uses the constructor signature that .NET runtime serialization calls to rebuild an
		''' instance, with all restoring done by the base.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info,context)
		End Sub

		Public Overrides ReadOnly Property ContainerType() As Type
			Get
				' Names the list type that holds these objects, so it should stay in step with the
				' type whose instances are passed as Container.
				Return GetType(OrderDetailInfoViewList)
			End Get
		End Property

#End Region


	#Region "Object Property: OrganizationId(String)"

		''' <summary>
		''' Organization Dimension for this record
		''' </summary>
		Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrganizationId
			Get
				' CStr of Nothing gives Nothing, so string properties like this one return Nothing
				' rather than an empty string when Getter returns Nothing.
				Return CStr(Me.Getter("OrganizationId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: OrganizationUnitId(String)"

		''' <summary>
		''' Organization Dimension for this record
		''' </summary>
		Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrganizationUnitId
			Get
				Return CStr(Me.Getter("OrganizationUnitId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: OrderNumber(String)"

		''' <summary>
		''' PO Number
		''' </summary>
		Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrderNumber
			Get
				Return CStr(Me.Getter("OrderNumber"))
			End Get
		End Property

	#End Region

	#Region "Object Property: OrderLineNumber(Decimal)"

		''' <summary>
		''' PO Line Number
		''' </summary>
		Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrderLineNumber
			Get
				' CDec of Nothing is 0, so a missing line number reads the same as a stored zero.
				Return CDec(Me.Getter("OrderLineNumber"))
			End Get
		End Property

	#End Region

	#Region "Object Property: Batch(String)"

		''' <summary>
		''' Batch Number
		''' </summary>
		Public Overridable ReadOnly Property Batch() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.Batch
			Get
				Return CStr(Me.Getter("Batch"))
			End Get
		End Property

	#End Region

	#Region "Object Property: BaseTotalAmount(Decimal)"

		''' <summary>
		''' Net Amount in ledger currency
		''' </summary>
		Public Overridable ReadOnly Property BaseTotalAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.BaseTotalAmount
			Get
				Return CDec(Me.Getter("BaseTotalAmount"))
			End Get
		End Property

	#End Region

	#Region "Object Property: BillToLabelName(String)"

		''' <summary>
		''' Bill To Label Name
		''' </summary>
		Public Overridable ReadOnly Property BillToLabelName() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.BillToLabelName
			Get
				Return CStr(Me.Getter("BillToLabelName"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ShipToLabelName(String)"

		''' <summary>
		''' Ship To Label Name
		''' </summary>
		Public Overridable ReadOnly Property ShipToLabelName() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ShipToLabelName
			Get
				Return CStr(Me.Getter("ShipToLabelName"))
			End Get
		End Property

	#End Region

	#Region "Object Property: Description(String)"

		''' <summary>
		''' Description
		''' </summary>
		Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.Description
			Get
				Return CStr(Me.Getter("Description"))
			End Get
		End Property

	#End Region

	#Region "Object Property: OrderDate(DateTime)"

		''' <summary>
		''' The date when the order is created
		''' </summary>
		Public Overridable ReadOnly Property OrderDate() As DateTime Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrderDate
			Get
				' CDate of Nothing yields DateTime.MinValue, the only way a missing order date can
				' show through this non-nullable return type.
				Return CDate(Me.Getter("OrderDate"))
			End Get
		End Property

	#End Region

	#Region "Object Property: LineStatusCode(int?)"

		''' <summary>
		''' The status of the line from IN_ORDER_STATUS_META
		''' </summary>
		Public Overridable ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.LineStatusCode
			Get
				' CType to the ICode interface returns Nothing for Nothing, but throws
				' InvalidCastException if Getter returns an object that does not implement ICode.
				Return CType(Me.Getter("LineStatusCode"), CALNENIX.API.Core.ICode)
			End Get
		End Property

		''' <summary>
		''' String value of LineStatusCode property
		''' </summary>
		Public ReadOnly Property LineStatusCodeString() As String
			Get
				' The two-argument Getter call with True feeds this String companion rather than
				' the ICode. It is neither Overridable nor part of the interface, so callers reach
				' it only through this class type.
				Return CStr(Me.Getter("LineStatusCode", True))
			End Get
		End Property

	#End Region

	#Region "Object Property: PayPriority(Decimal)"

		''' <summary>
		''' The priority of payment
		''' </summary>
		Public Overridable ReadOnly Property PayPriority() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.PayPriority
			Get
				Return CDec(Me.Getter("PayPriority"))
			End Get
		End Property

	#End Region

	#Region "Object Property: OrderQuantity(long?)"

		''' <summary>
		''' Quantity of Products requested
		''' </summary>
		Public Overridable ReadOnly Property OrderQuantity() As Long Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrderQuantity
			Get
				' The interface declares a plain Long, so a missing quantity cannot surface as
				' null: CLng of Nothing gives 0. A fractional value is rounded to the nearest even
				' integer, so 2.5 becomes 2.
				Return CLng(Me.Getter("OrderQuantity"))
			End Get
		End Property

	#End Region

	#Region "Object Property: InvoiceNumber(String)"

		''' <summary>
		''' The AR Invoice Number
		''' </summary>
		Public Overridable ReadOnly Property InvoiceNumber() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.InvoiceNumber
			Get
				Return CStr(Me.Getter("InvoiceNumber"))
			End Get
		End Property

	#End Region

	#Region "Object Property: InvoiceDate(DateTime)"

		''' <summary>
		''' The AR Invoice Date
		''' </summary>
		Public Overridable ReadOnly Property InvoiceDate() As DateTime Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.InvoiceDate
			Get
				Return CDate(Me.Getter("InvoiceDate"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ProductId(long?)"

		''' <summary>
		''' barcode Id in the IN_PRODUCTS table
		''' </summary>
		Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ProductId
			Get
				' Same conversion as OrderQuantity: a missing product id reads as 0.
				Return CLng(Me.Getter("ProductId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ParentProduct(String)"

		''' <summary>
		''' Parent Product Code
		''' </summary>
		Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ParentProduct
			Get
				Return CStr(Me.Getter("ParentProduct"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ProductCode(String)"

		''' <summary>
		''' Product Code of the product
		''' </summary>
		Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ProductCode
			Get
				Return CStr(Me.Getter("ProductCode"))
			End Get
		End Property

	#End Region

	#Region "Object Property: CurrencyCode(int?)"

		''' <summary>
		''' Follows the same pattern as LineStatusCode: the ICode form comes from the interface, and
		''' CurrencyCodeString below supplies the text form through the two-argument Getter.
		''' </summary>
		Public Overridable ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.CurrencyCode
			Get
				Return CType(Me.Getter("CurrencyCode"), CALNENIX.API.Core.ICode)
			End Get
		End Property

		''' <summary>
		''' String value of CurrencyCode property
		''' </summary>
		Public ReadOnly Property CurrencyCodeString() As String
			Get
				Return CStr(Me.Getter("CurrencyCode", True))
			End Get
		End Property

	#End Region

	#Region "Object Property: ActualTotalAmount(Decimal)"

		''' <summary>
		''' Actual Total Amount in the trans currency
		''' </summary>
		Public Overridable ReadOnly Property ActualTotalAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ActualTotalAmount
			Get
				Return CDec(Me.Getter("ActualTotalAmount"))
			End Get
		End Property

	#End Region

	#Region "Object Property: OrderARTransactions(CodeObjectMultiList(Of ARTransactions))"

		''' <summary>
		''' AR Trans in the shipment
		''' </summary>
		Public Overridable ReadOnly Property OrderARTransactions() As IARTransactions Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.OrderARTransactions
			Get
				' Returns the AR transactions as a collection interface instead of a scalar. The
				' name is absent from the PropertyDescriptors order list, so if the descriptor
				' collection includes it, it sorts after every listed name.
				Return CType(Me.Getter("OrderARTransactions"), IARTransactions)
			End Get
		End Property

	#End Region

	#Region "Object Property: Subsystem(String)"

		''' <summary>
		''' Subsystem
		''' </summary>
		Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.Subsystem
			Get
				Return CStr(Me.Getter("Subsystem"))
			End Get
		End Property

	#End Region

	#Region "Object Property: BillMasterCustomerId(String)"

		''' <summary>
		''' Bill Master Customer ID
		''' </summary>
		Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.BillMasterCustomerId
			Get
				Return CStr(Me.Getter("BillMasterCustomerId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: BillSubCustomerId(int?)"

		''' <summary>
		''' Bill Sub-Customer ID
		''' </summary>
		Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.BillSubCustomerId
			Get
				' CInt rounds fractional values to the nearest even integer and throws
				' OverflowException for values outside the Integer range. Nothing converts to 0.
				Return CInt(Me.Getter("BillSubCustomerId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ShipMasterCustomerId(String)"

		''' <summary>
		''' Ship Master Customer ID
		''' </summary>
		Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ShipMasterCustomerId
			Get
				Return CStr(Me.Getter("ShipMasterCustomerId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ShipSubCustomerId(int?)"

		''' <summary>
		''' Ship Sub-Customer ID
		''' </summary>
		Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ShipSubCustomerId
			Get
				' Follows the same conversion rules as BillSubCustomerId.
				Return CInt(Me.Getter("ShipSubCustomerId"))
			End Get
		End Property

	#End Region

	#Region "Object Property: ShortName(String)"

		''' <summary>
		''' Short Name
		''' </summary>
		Public Overridable ReadOnly Property ShortName() As String Implements CALNENIX.API.OrderInfo.IOrderDetailInfoView.ShortName
			Get
				Return CStr(Me.Getter("ShortName"))
			End Get
		End Property

	#End Region

		''' <summary>
		''' Shadows hides any base member of this name, so the result depends on the static type the
		''' call goes through: BusinessObject.PropertyDescriptors does not reach this version.
		''' </summary>
		Public Shared Shadows Function PropertyDescriptors() as PropertyDescriptorCollection

			' In VB the bound is the upper index, so names(25) has 26 slots, 0 through 25. Adding
			' a property to the order means raising this bound, or the new assignment throws
			' IndexOutOfRangeException.
			Dim names(25) As String
			' Holds the single attribute passed to GetProperties as the filter argument.
			Dim attributes(0) As Attribute

			names(0) = "OrganizationId"
			names(1) = "OrganizationUnitId"
			names(2) = "OrderNumber"
			names(3) = "OrderLineNumber"
			names(4) = "Batch"
			names(5) = "BaseTotalAmount"
			names(6) = "BillToLabelName"
			names(7) = "ShipToLabelName"
			names(8) = "Description"
			names(9) = "OrderDate"
			names(10) = "LineStatusCode"
			names(11) = "PayPriority"
			names(12) = "OrderQuantity"
			names(13) = "InvoiceNumber"
			names(14) = "InvoiceDate"
			names(15) = "ProductId"
			names(16) = "ParentProduct"
			names(17) = "ProductCode"
			names(18) = "CurrencyCode"
			names(19) = "ActualTotalAmount"
			names(20) = "Subsystem"
			names(21) = "BillMasterCustomerId"
			names(22) = "BillSubCustomerId"
			names(23) = "ShipMasterCustomerId"
			names(24) = "ShipSubCustomerId"
			names(25) = "ShortName"
			' BindableAttribute(True) marks the request as one for bindable properties.
			attributes(0) = New BindableAttribute(True)

			' Looks up the API type that implements the interface and fetches its property
			' descriptors through the type cache. PropertyDescriptorCollection.Sort(String())
			' returns a new collection: the named properties come first in array order, from
			' OrganizationId at 0 to ShortName at 25, and any others follow in the default
			' alphabetical order. Names with no matching descriptor are skipped.
			Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderDetailInfoView)), attributes).Sort(names)

		End Function


	End Class
End Namespace
