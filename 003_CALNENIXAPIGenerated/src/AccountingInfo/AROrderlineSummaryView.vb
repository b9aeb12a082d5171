' Exposes one row of an accounts-receivable order-line summary as a read-only business object,
' where nearly every property reads a named column through the inherited Getter and returns it as
' the declared type. The constructors hand their container, row, schema or serialization data
' straight to BusinessObject, so storage and loading are decided there. ContainerType names the
' list class that holds these items, and PropertyDescriptors gives data binding the bindable
' properties in a fixed column order. ReceiptAnalysisTransactions is the only value kept in a
' field of this class rather than read through Getter.
Imports CALNENIX.API.Core

Namespace AccountingInfo
<System.Serializable()> _
<System.ComponentModel.Description("AR Orderline Summary View")> _
Public Class AROrderlineSummaryView
	Inherits BusinessObject
	Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView

	''' <summary>
	''' Nothing in this class assigns this field, so ReceiptAnalysisTransactions returns Nothing
	''' until other code in the assembly sets it through Friend access.
	''' </summary>
	Friend _ReceiptAnalysisTransactions As CALNENIX.API.AccountingInfo.IARTransactions

#Region "constructors"
	Public Sub New()
		MyBase.New()
	End Sub

	''' <summary>
	''' Passes Nothing as the row, so the object is tied to its collection but starts without a data
	''' row of its own.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub

	''' <summary>
	''' Deserialization constructor, with all restoring of state left to the base class.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
#End Region

#Region "Create"
#End Region

#Region "properties"
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
			' Reports the collection type that holds these objects, so code working from the base
			' class can tell which list type these items belong in.
			Return GetType(AROrderlineSummaryViewList)
		End Get
	End Property

	Public Overridable ReadOnly Property ReceiptNumber() As Long Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ReceiptNumber
		Get
			' Getter looks the value up by column name, and Return converts it to Long under
			' Visual Basic's implicit conversion, so a value that cannot convert raises an
			' exception here rather than in Getter.
			Return Getter("ReceiptNumber")
		End Get
	End Property

	Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.OrderNumber
		Get
			Return Getter("OrderNumber")
		End Get
	End Property

	Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.OrderLineNumber
		Get
			Return Getter("OrderLineNumber")
		End Get
	End Property

	Public Overridable ReadOnly Property InvoiceNumber() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.InvoiceNumber
		Get
			Return Getter("InvoiceNumber")
		End Get
	End Property

	Public Overridable ReadOnly Property BaseAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.BaseAmount
		Get
			Return Getter("BaseAmount")
		End Get
	End Property

	Public Overridable ReadOnly Property OrderDate() As Date Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.OrderDate
		Get
			Return Getter("OrderDate")
		End Get
	End Property

	Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.BillMasterCustomerId
		Get
			Return Getter("BillMasterCustomerId")
		End Get
	End Property

	Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.BillSubCustomerId
		Get
			Return Getter("BillSubCustomerId")
		End Get
	End Property

	Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ShipMasterCustomerId
		Get
			Return Getter("ShipMasterCustomerId")
		End Get
	End Property

	Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ShipSubCustomerId
		Get
			Return Getter("ShipSubCustomerId")
		End Get
	End Property

	Public Overridable ReadOnly Property ShortName() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ShortName
		Get
			Return Getter("ShortName")
		End Get
	End Property

	Public Overridable ReadOnly Property InvoiceDate() As Date Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.InvoiceDate
		Get
			Return Getter("InvoiceDate")
		End Get
	End Property

	Public Overridable ReadOnly Property BaseTotalAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.BaseTotalAmount
		Get
			Return Getter("BaseTotalAmount")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.AddedOn
		Get
			Return Getter("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.AddedBy
		Get
			Return Getter("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ChangedOn
		Get
			Return Getter("ChangedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ChangedBy
		Get
			Return Getter("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property TransactionDate() As Date Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.TransactionDate
		Get
			Return Getter("TransactionDate")
		End Get
	End Property

	Public Overridable ReadOnly Property Transactions() As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.Transactions
		Get
			' Read through Getter like the plain columns but typed as a transaction collection,
			' and left out of the name list in PropertyDescriptors.
			Return Getter("Transactions")
		End Get
	End Property

	Public Overridable ReadOnly Property ReceiptAnalysisTransactions() As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ReceiptAnalysisTransactions
		Get
			Return _ReceiptAnalysisTransactions
		End Get
	End Property

	Public Overridable ReadOnly Property ActualAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ActualAmount
		Get
			Return Getter("ActualAmount")
		End Get
	End Property

	Public Overridable ReadOnly Property ActualCurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.AccountingInfo.IAROrderlineSummaryView.ActualCurrencyCode
		Get
			' Returns the currency as an ICode object; ActualCurrencyCodeString reads the same
			' column in string form.
			Return Getter("ActualCurrencyCode")
		End Get
	End Property

	Public ReadOnly Property ActualCurrencyCodeString() As String
		Get
			' Same column as ActualCurrencyCode, with True passed as Getter's second argument and
			' the result returned as String; it is neither Overridable nor part of the interface.
			Return Getter("ActualCurrencyCode", True)
		End Get
	End Property
#End Region

#Region "cached property descriptor"
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Twenty names, indexes 0 through 19, giving the display order; a new bindable property
		' needs both a larger bound and its name here.
		Dim ss(19) As String
		Dim attr(0) As System.Attribute
		ss(0) = "ReceiptNumber"
		ss(1) = "OrderNumber"
		ss(2) = "OrderLineNumber"
		ss(3) = "InvoiceNumber"
		ss(4) = "BaseAmount"
		ss(5) = "OrderDate"
		ss(6) = "BillMasterCustomerId"
		ss(7) = "BillSubCustomerId"
		ss(8) = "ShipMasterCustomerId"
		ss(9) = "ShipSubCustomerId"
		ss(10) = "ShortName"
		ss(11) = "InvoiceDate"
		ss(12) = "BaseTotalAmount"
		ss(13) = "AddedOn"
		ss(14) = "AddedBy"
		ss(15) = "ChangedOn"
		ss(16) = "ChangedBy"
		ss(17) = "TransactionDate"
		ss(18) = "ActualAmount"
		ss(19) = "ActualCurrencyCode"
		' Passed as the attribute filter to TypeCache.GetProperties, so only descriptors matching
		' Bindable(True) are asked for.
		attr(0) = New System.ComponentModel.BindableAttribute(True)
		' Descriptors come from the type App maps to the interface, not from this class directly,
		' so a registered subclass can supply the Overridable properties.
		Dim coll As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IAROrderlineSummaryView)), attr)
		' Sort puts the descriptors named in ss first in array order, for example ReceiptNumber
		' first and ActualCurrencyCode twentieth, and any other returned descriptors after them in
		' alphabetical order.
		Return coll.Sort(ss)
	End Function
#End Region

End Class
End Namespace
