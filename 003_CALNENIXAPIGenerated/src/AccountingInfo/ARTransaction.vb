Imports CALNENIX.API.SystemFramework.APIString
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports CALNENIX.API.PricingInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.TaxInfo
Imports CALNENIX.API.Core.UserMessages


Namespace AccountingInfo

''' <summary>
''' Serializable lets instances be copied across application domains or saved by the binary
''' formatter. All fields, the Friend ones included, must stay serializable.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("AR Transaction")> _
Public Class ARTransaction
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.AccountingInfo.IARTransaction

	''' <summary>
	''' These fields are held on the instance and bypass Getter and Setter. That is why none of them
	''' appear in PropertyDescriptors. Being Friend, they can be set directly by code in the same
	''' assembly.
	''' </summary>
	Friend _OrderLineFulfillStatusCode As String = String.Empty
	Friend _DoNotSetInvoiceNumber As Boolean
	''' <summary>
	''' ReceiptTypeCodeDescription exposes this value read-only. Only code with Friend access can
	''' change it.
	''' </summary>
	Friend _ReceiptTypeCodeDescription As String = String.Empty
	Friend _TaxRatio As Decimal
	Friend _DueAmount As Decimal

#Region " 	Constuctors "
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		' No row is supplied, so the record starts without backing data inside the given
		' collection.
		MyBase.New(Container, Nothing)
	End Sub
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub
	''' <summary>
	''' Deserialization of a Serializable type that uses custom serialization calls this signature.
	''' Removing it stops instances from being restored.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

	Public Overrides ReadOnly Property ContainerType As System.Type
		Get
			' Ties this record to the ARTransactions collection type, which is what callers get
			' back when they ask for the container type.
			Return GetType(ARTransactions)
		End Get
	End Property

	<System.ComponentModel.Description("ARTransactionNumber")> _
	Public Overridable Property ARTransactionNumber() As Long Implements CALNENIX.API.AccountingInfo.IARTransaction.ARTransactionNumber
		Get
			Return CLng(Getter("ARTransactionNumber"))
		End Get
		Set(ByVal Value As Long)
			Setter("ARTransactionNumber", Value)
		End Set
	End Property

	<System.ComponentModel.Description("User assigned order reference number.")> _
	Public Overridable Property OrderNumber() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.OrderNumber
		Get
			Return CStr(Getter("OrderNumber"))
		End Get
		Set(ByVal Value As String)
			Setter("OrderNumber", Value)
		End Set
	End Property

	<System.ComponentModel.Description("OrderLineNumber")> _
	Public Overridable Property OrderLineNumber() As Integer Implements CALNENIX.API.AccountingInfo.IARTransaction.OrderLineNumber
		Get
			Return CInt(Getter("OrderLineNumber"))
		End Get
		Set(ByVal Value As Integer)
			Setter("OrderLineNumber", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier for Products")> _
	Public Overridable Property ProductId() As Long Implements CALNENIX.API.AccountingInfo.IARTransaction.ProductId
		Get
			Return CLng(Getter("ProductId"))
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique identifier of the Sub-system. For validation the Sub-system with the Status flag set to Active is considered as the default Sub-System of the User.")> _
	Public Overridable Property Subsystem() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.Subsystem
		Get
			Return CStr(Getter("Subsystem"))
		End Get
		Set(ByVal Value As String)
			Setter("Subsystem", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Batch")> _
	Public Overridable Property Batch() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.Batch
		Get
			Return CStr(Getter("Batch"))
		End Get
		Set(ByVal Value As String)
			Setter("Batch", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Application")> _
	Public Overridable Property Application() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.Application
		Get
			Return CStr(Getter("Application"))
		End Get
		Set(ByVal Value As String)
			Setter("Application", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique identifier of the Organization (OU). For validation the Organization (OU) with the Status flag set to Active is considered as the default Organization Unit of the User.")> _
	Public Overridable Property OrganizationId() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.OrganizationId
		Get
			Return CStr(Getter("OrganizationId"))
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique identifier of the Organization Unit(OU).")> _
	Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.OrganizationUnitId
		Get
			Return CStr(Getter("OrganizationUnitId"))
		End Get
		Set(ByVal Value As String)
			Setter("OrganizationUnitId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("A Unique Invoice Number is automatically generated when a Subscription Order is fulfilled.")> _
	Public Overridable Property InvoiceNumber() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.InvoiceNumber
		Get
			Return CStr(Getter("InvoiceNumber"))
		End Get
		Set(ByVal Value As String)
			Setter("InvoiceNumber", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Date Invoice is Generated.")> _
	Public Overridable Property InvoiceDate() As DateTime Implements CALNENIX.API.AccountingInfo.IARTransaction.InvoiceDate
		Get
			Return CDate(Getter("InvoiceDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("InvoiceDate", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier of the Customer to whom the invoice is being send.")> _
	Public Overridable Property BillMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.BillMasterCustomerId
		Get
			Return CStr(Getter("BillMasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("BillMasterCustomerId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier of the Bill Customers Sub-Customer")> _
	Public Overridable Property BillSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IARTransaction.BillSubCustomerId
		Get
			Return CInt(Getter("BillSubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("BillSubCustomerId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier of the Customer that is the final recipient of the invoice.")> _
	Public Overridable Property ShipMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.ShipMasterCustomerId
		Get
			Return CStr(Getter("ShipMasterCustomerId"))
		End Get
		Set(ByVal Value As String)
			Setter("ShipMasterCustomerId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier of the Ship Customer's Sub-Customer.")> _
	Public Overridable Property ShipSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IARTransaction.ShipSubCustomerId
		Get
			Return CInt(Getter("ShipSubCustomerId"))
		End Get
		Set(ByVal Value As Integer)
			Setter("ShipSubCustomerId", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier for Receipt Transaction.")> _
	Public Overridable Property ReceiptNumber() As Long Implements CALNENIX.API.AccountingInfo.IARTransaction.ReceiptNumber
		Get
			Return CLng(Getter("ReceiptNumber"))
		End Get
		Set(ByVal Value As Long)
			Setter("ReceiptNumber", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier for the Voucher or Invoice Generated for the Receivable.")> _
	Public Overridable Property VoucherNumber() As Long Implements CALNENIX.API.AccountingInfo.IARTransaction.VoucherNumber
		Get
			Return CLng(Getter("VoucherNumber"))
		End Get
		Set(ByVal Value As Long)
			Setter("VoucherNumber", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Dated is transaction date for Voucher or Invoice or Receipt. The transaction date assigned to a transaction.")> _
	Public Overridable Property TransactionDate() As DateTime Implements CALNENIX.API.AccountingInfo.IARTransaction.TransactionDate
		Get
			Return CDate(Getter("TransactionDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("TransactionDate", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Transaction Type Code is used to identify the Transaction type most commonly used are Invoice, Credit Note, Cash Sales, and Refund or Reimbursements.")> _
	Public Overridable Property TransactionTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IARTransaction.TransactionTypeCode
		Get
			Return CType(Getter("TransactionTypeCode"), CALNENIX.API.Core.ICode)
		End Get
		Set(ByVal Value As CALNENIX.API.Core.ICode)
			Setter("TransactionTypeCode", Value)
		End Set
	End Property

	''' <summary>
	''' Hidden from designers so the transaction type is offered only once, through
	''' TransactionTypeCode.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
		Public Property TransactionTypeCodeString() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.TransactionTypeCodeString
		Get
			' The extra True argument requests a value CStr can convert, the string form of the
			' code. The TransactionTypeCode getter returns the ICode instead.
			Return CStr(Getter("TransactionTypeCode", True))
		End Get
		Set(ByVal Value As String)
			' The string is resolved through the list of the current code object, and the matching
			' ICode goes through the TransactionTypeCode setter. As a result, the stored column
			' always holds a code object, never a bare string.
			TransactionTypeCode = TransactionTypeCode.List(Value).ToCodeObject()
		End Set
	End Property

	<System.ComponentModel.Description("International three letter ISO code (for example, ‘USD’ for US Dollar) representating the currency in which the Transaction Amount is stated. The Currency Code can be obtained by executing the GetCurrencyCodes method.")> _
	Public Overridable Property ActualCurrencyCode() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.ActualCurrencyCode
		Get
			Return CStr(Getter("ActualCurrencyCode"))
		End Get
		Set(ByVal Value As String)
			Setter("ActualCurrencyCode", Value)
		End Set
	End Property

	<System.ComponentModel.Description("ActualAmount")> _
	Public Overridable Property ActualAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.ActualAmount
		Get
			Return CDec(Getter("ActualAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("ActualAmount", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Base amount in base country.")> _
	Public Overridable Property BaseAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.BaseAmount
		Get
			Return CDec(Getter("BaseAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("BaseAmount", Value)
		End Set
	End Property

	''' <summary>
	''' Xrate and XrateDate belong together. XrateDate records which rate was applied, so change
	''' them as a pair.
	''' </summary>
	<System.ComponentModel.Description("Exchange rate used to convert between two different currencies. (for example 1:20) Xrate (exchange rate) is purchased with reference to the Base Currency. Exchange rate for payments is automatically calculated using defined table-based currency rates when customer is paying on overdue invoices and unpaid receipts.")> _
	Public Overridable Property Xrate() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.Xrate
		Get
			Return CDec(Getter("Xrate"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("Xrate", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Exchange rate date.")> _
	Public Overridable Property XrateDate() As DateTime Implements CALNENIX.API.AccountingInfo.IARTransaction.XrateDate
		Get
			Return CDate(Getter("XrateDate"))
		End Get
		Set(ByVal Value As DateTime)
			Setter("XrateDate", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Comments")> _
	Public Overridable Property Comments() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.Comments
		Get
			Return CStr(Getter("Comments"))
		End Get
		Set(ByVal Value As String)
			Setter("Comments", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Flag to indicate if posting has been completed or not.")> _
	Public Overridable Property PostedFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARTransaction.PostedFlag
		Get
			Return CBool(Getter("PostedFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("PostedFlag", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Unique Identifier for Transactions processed through the General Ledger.")> _
	Public Overridable Property GLTransactionNumber() As Long Implements CALNENIX.API.AccountingInfo.IARTransaction.GLTransactionNumber
		Get
			Return CLng(Getter("GLTransactionNumber"))
		End Get
		Set(ByVal Value As Long)
			Setter("GLTransactionNumber", Value)
		End Set
	End Property

	''' <summary>
	''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setters. Callers cannot
	''' assign them through this class.
	''' </summary>
	<System.ComponentModel.Description("The UserId of the user who added the record. The value is set by the system based on the currently logged in user.")> _
	Public Overridable ReadOnly Property AddedBy() As String
		Get
			Return CStr(Getter("AddedBy"))
		End Get
	End Property

	<System.ComponentModel.Description("Date and time when the record was initially added. The value is set by the system.")> _
	Public Overridable ReadOnly Property AddedOn() As DateTime
		Get
			Return CDate(Getter("AddedOn"))
		End Get
	End Property

	<System.ComponentModel.Description("The UserId of the user who last changed the record. The value is set by the system based on the currently logged in user.")> _
	Public Overridable ReadOnly Property ChangedBy() As String
		Get
			Return CStr(Getter("ChangedBy"))
		End Get
	End Property

	<System.ComponentModel.Description("Date and time when the record was last changed. The value is set by the system.")> _
	Public Overridable ReadOnly Property ChangedOn() As DateTime
		Get
			Return CDate(Getter("ChangedOn"))
		End Get
	End Property

	''' <summary>
	''' Because the value changes on every update, a save made with a stale ConcurrencyId can be
	''' detected as a conflicting edit.
	''' </summary>
	<System.ComponentModel.Description("Optimistic lock field. The value is changed by the system every time the record is updated.")> _
	Public Overridable ReadOnly Property ConcurrencyId() As Long
		Get
			Return CLng(Getter("ConcurrencyId"))
		End Get
	End Property

	''' <summary>
	''' Details, Taxes and the Info properties are read-only. Getter supplies the related records,
	''' and callers change their contents, not the reference.
	''' </summary>
	<System.ComponentModel.Description("Details")> _
	Public Overridable ReadOnly Property Details() As CALNENIX.API.AccountingInfo.IARTransactionDetails Implements CALNENIX.API.AccountingInfo.IARTransaction.Details
		Get
			Return CType(Getter("Details"), CALNENIX.API.AccountingInfo.IARTransactionDetails)
		End Get
	End Property

	<System.ComponentModel.Description("Taxes")> _
	Public Overridable ReadOnly Property Taxes() As CALNENIX.API.AccountingInfo.IARTransactionTaxes Implements CALNENIX.API.AccountingInfo.IARTransaction.Taxes
		Get
			Return CType(Getter("Taxes"), CALNENIX.API.AccountingInfo.IARTransactionTaxes)
		End Get
	End Property

	<System.ComponentModel.Description("Receipt details associated with the Receipt Transaction.")> _
	Public Overridable ReadOnly Property ReceiptInfo() As CALNENIX.API.AccountingInfo.IARReceipt Implements CALNENIX.API.AccountingInfo.IARTransaction.ReceiptInfo
		Get
			Return CType(Getter("ReceiptInfo"), CALNENIX.API.AccountingInfo.IARReceipt)
		End Get
	End Property

	<System.ComponentModel.Description("Customer Info for the Bill Customer Information associated with the Invoice.")> _
	Public Overridable ReadOnly Property BillCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
		Get
			Return CType(Getter("BillCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	<System.ComponentModel.Description("Product Information associated with the ProductId in Transaction.")> _
	Public Overridable ReadOnly Property ProductInfo() As CALNENIX.API.ProductInfo.IProduct
		Get
			Return CType(Getter("ProductInfo"), CALNENIX.API.ProductInfo.IProduct)
		End Get
	End Property

	''' <summary>
	''' The related order line is looked up from OrderNumber and OrderLineNumber, so both must be
	''' set for it to be found.
	''' </summary>
	<System.ComponentModel.Description("Order Information that is associated with the OrderNumber and OrderLineNumber found on the Transaction Detail record.")> _
	Public Overridable ReadOnly Property OrderLineInfo() As CALNENIX.API.OrderInfo.IOrderDetail
		Get
			Return CType(Getter("OrderLineInfo"), CALNENIX.API.OrderInfo.IOrderDetail)
		End Get
	End Property

	<System.ComponentModel.Description("Currency Code of the Payment Amount.")> _
	Public Overridable Property PaymentCurrencyCode() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.PaymentCurrencyCode
		Get
			Return CStr(Getter("PaymentCurrencyCode"))
		End Get
		Set(ByVal Value As String)
			Setter("PaymentCurrencyCode", Value)
		End Set
	End Property

	<System.ComponentModel.Description("Applied Payment Amount (in Payment Currency).")> _
	Public Overridable Property PaymentAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.PaymentAmount
		Get
			Return CDec(Getter("PaymentAmount"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("PaymentAmount", Value)
		End Set
	End Property

	''' <summary>
	''' PaymentXrate converts PaymentAmount, stated in PaymentCurrencyCode, into the actual
	''' currency. Keep all three consistent when one changes.
	''' </summary>
	<System.ComponentModel.Description("XRate of Payment to convert from the Payment Currency Code to an Actual Amount.")> _
	Public Overridable Property PaymentXrate() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.PaymentXrate
		Get
			Return CDec(Getter("PaymentXrate"))
		End Get
		Set(ByVal Value As Decimal)
			Setter("PaymentXrate", Value)
		End Set
	End Property

	''' <summary>
	''' This property is kept in a field, not a column, so it is not part of the row's data.
	''' </summary>
	<System.ComponentModel.Description("Order Line Fulfill Status Code")> _
	Public Overridable Property OrderLineFulfillStatusCode() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.OrderLineFulfillStatusCode
		Get
			Return _OrderLineFulfillStatusCode
		End Get
		Set(ByVal Value As String)
			_OrderLineFulfillStatusCode = Value
		End Set
	End Property

	<System.ComponentModel.Description("Ship Customer Info for the Ship Customer Information associated with the Invoice.")> _
	Public Overridable ReadOnly Property ShipCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AccountingInfo.IARTransaction.ShipCustomerInfo
		Get
			Return CType(Getter("ShipCustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
		End Get
	End Property

	''' <summary>
	''' Kept in a field. When set, it is a flag for invoice numbering code that reads it through
	''' IARTransaction.
	''' </summary>
	<System.ComponentModel.Description("Do Not Set Invoice Number Flag")> _
	Public Overridable Property DoNotSetInvoiceNumber() As Boolean Implements CALNENIX.API.AccountingInfo.IARTransaction.DoNotSetInvoiceNumber
		Get
			Return _DoNotSetInvoiceNumber
		End Get
		Set(ByVal Value As Boolean)
			_DoNotSetInvoiceNumber = Value
		End Set
	End Property

	<System.ComponentModel.Description("Receipt Type Code Description")> _
	Public Overridable ReadOnly Property ReceiptTypeCodeDescription() As String Implements CALNENIX.API.AccountingInfo.IARTransaction.ReceiptTypeCodeDescription
		Get
			Return _ReceiptTypeCodeDescription
		End Get
	End Property

	''' <summary>
	''' Unlike the other members that implement IARTransaction directly, this one is backed by a
	''' column and is listed last in PropertyDescriptors.
	''' </summary>
	<System.ComponentModel.Description("ProductReturnAdjustmentFlag")> _
	Public Overridable Property ProductReturnAdjustmentFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARTransaction.ProductReturnAdjustmentFlag
		Get
			Return CBool(Getter("ProductReturnAdjustmentFlag"))
		End Get
		Set(ByVal Value As Boolean)
			Setter("ProductReturnAdjustmentFlag", Value)
		End Set
	End Property

	''' <summary>
	''' Kept in a field, not a column, so it is not among the bound properties.
	''' </summary>
	<System.ComponentModel.Description("TaxRatio")> _
	Public Overridable Property TaxRatio() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.TaxRatio
		Get
			Return _TaxRatio
		End Get
		Set(ByVal Value As Decimal)
			_TaxRatio = Value
		End Set
	End Property

	''' <summary>
	''' Kept in a field rather than a column. Its value is whatever the caller last assigned,
	''' Decimal zero by default.
	''' </summary>
	<System.ComponentModel.Description("Due Amount")> _
	Public Overridable Property DueAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARTransaction.DueAmount
		Get
			Return _DueAmount
		End Get
		Set(ByVal Value As Decimal)
			_DueAmount = Value
		End Set
	End Property

	'' <summary>
	'' Use this method to write off the UnappliedReceipts
	'' </summary>
	Public Overridable Function WriteOffUnappliedReceipt(ByVal Amount As Decimal, ByVal TransactionDate As DateTime, ByVal WriteOffAccount As String, ByVal Comments As String) As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.AccountingInfo.IARTransaction.WriteOffUnappliedReceipt
		' This member always throws here. Because it is Overridable, a working version has to come
		' from a derived class.
		Throw New NotImplementedException(" WriteOffUnappliedReceipt is not implemeted in the generated layer.  Please use the base layer method.")
	End Function

#Region " 		Property Descriptors "
	Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' In Visual Basic the bound is the last index, so Properties(35) holds 36 names, indexes 0
		' through 35. Adding a bindable column means raising this bound and appending an
		' assignment. Otherwise the new index is out of range, or a slot is left as Nothing.
		Dim Properties(35) As String
		' Each entry must match a property name exactly, since the sort is keyed by these strings.
		' Only the row-backed columns are listed. The field-backed members and the related-record
		' properties such as Details and Taxes are not.
		Properties(0) = "ARTransactionNumber"
		Properties(1) = "OrderNumber"
		Properties(2) = "OrderLineNumber"
		Properties(3) = "ProductId"
		Properties(4) = "Subsystem"
		Properties(5) = "Batch"
		Properties(6) = "Application"
		Properties(7) = "OrganizationId"
		Properties(8) = "OrganizationUnitId"
		Properties(9) = "InvoiceNumber"
		Properties(10) = "InvoiceDate"
		Properties(11) = "BillMasterCustomerId"
		Properties(12) = "BillSubCustomerId"
		Properties(13) = "ShipMasterCustomerId"
		Properties(14) = "ShipSubCustomerId"
		Properties(15) = "ReceiptNumber"
		Properties(16) = "VoucherNumber"
		Properties(17) = "TransactionDate"
		Properties(18) = "TransactionTypeCode"
		Properties(19) = "ActualCurrencyCode"
		Properties(20) = "ActualAmount"
		Properties(21) = "BaseAmount"
		Properties(22) = "Xrate"
		Properties(23) = "XrateDate"
		Properties(24) = "Comments"
		Properties(25) = "PostedFlag"
		Properties(26) = "GLTransactionNumber"
		Properties(27) = "AddedBy"
		Properties(28) = "AddedOn"
		Properties(29) = "ChangedBy"
		Properties(30) = "ChangedOn"
		Properties(31) = "ConcurrencyId"
		Properties(32) = "PaymentCurrencyCode"
		Properties(33) = "PaymentAmount"
		Properties(34) = "PaymentXrate"
		Properties(35) = "ProductReturnAdjustmentFlag"

		' One attribute is enough to filter the properties to those marked bindable.
		Dim Attributes(0) As Attribute
		Attributes(0) = New System.ComponentModel.BindableAttribute(True)
		' Only properties marked Bindable(True) are returned. They are ordered by the Properties
		' array, so that array fixes the column order seen by data binding. The type is looked up
		' through the IARTransaction interface rather than this class, so the descriptors come
		' from whatever type the application maps to that interface.
		Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IARTransaction)), Attributes).Sort(Properties)
	End Function
#End Region

End Class
End Namespace
