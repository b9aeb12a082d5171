' Exposes one read-only record of an accounts-receivable batch receipt tied to an order line. It
' carries organization, receipt, batch, order, invoice, product, bill-to and ship-to customer, and
' amount fields. Every constructor hands its arguments straight to the BusinessObject base. Each
' property reads its value through the base Getter and converts it to the property's declared
' type. ContainerType names the list type that holds these records. The shared PropertyDescriptors
' function builds the bindable property set in a fixed column order.
Option Strict Off
Imports System.Runtime.Serialization
Imports CALNENIX.API.AccountingInfo

Namespace AccountingInfo
''' <summary>
''' Serializable pairs with the SerializationInfo constructor below, so instances can go through
''' runtime serialization; Description supplies the display text for the type.
''' </summary>
<Global.System.Serializable(), Global.System.ComponentModel.Description("AR Batch Receipt Order View")>
Public Class ARBatchReceiptOrderView
	Inherits CALNENIX.API.Core.BusinessObject
	Implements CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView
	
	Sub New()
		MyBase.new()
    End Sub


    ''' <summary>
    ''' Passes Nothing as the row, so the object is attached to a container without any data row
    ''' yet.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub


    ''' <summary>
    ''' Wraps an existing DataRow inside the given container; the properties below read from
    ''' whatever row the base holds.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub


    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub


    ''' <summary>
    ''' Deserialization constructor called by the formatter; info and context go unchanged to the
    ''' base so it can restore its state.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub


    ''' <summary>
    ''' The base uses this to know which collection type groups these objects, here
    ''' ARBatchReceiptOrderViewList.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Global.System.Type
        Get
            Return GetType(ARBatchReceiptOrderViewList)
        End Get
    End Property

    ''' <summary>
    ''' Each property passes its own name as the key to Getter and converts the result with CType;
    ''' none has a setter, so the view cannot be changed through this class.
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationId() As String Implements IARBatchReceiptOrderView.OrganizationId
        Get
			Return CType(Getter("OrganizationId"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements IARBatchReceiptOrderView.OrganizationUnitId
        Get
			Return CType(Getter("OrganizationUnitId"), String)
		End Get
	End Property

    ''' <summary>
    ''' ReceiptNumber converts to Long, while OrderLineNumber below converts to Decimal, so callers
    ''' must not assume both numbers share a type.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptNumber() As Long Implements IARBatchReceiptOrderView.ReceiptNumber
        Get
			Return CType(Getter("ReceiptNumber"), Long)
		End Get
	End Property

    Public Overridable ReadOnly Property Batch() As String Implements IARBatchReceiptOrderView.Batch
        Get
			Return CType(Getter("Batch"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property OrderNumber() As String Implements IARBatchReceiptOrderView.OrderNumber
        Get
			Return CType(Getter("OrderNumber"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements IARBatchReceiptOrderView.OrderLineNumber
        Get
			Return CType(Getter("OrderLineNumber"), Decimal)
		End Get
	End Property

    Public Overridable ReadOnly Property BaseAmount() As Decimal Implements IARBatchReceiptOrderView.BaseAmount
        Get
			Return CType(Getter("BaseAmount"), Decimal)
		End Get
	End Property

    Public Overridable ReadOnly Property InvoiceNumber() As String Implements IARBatchReceiptOrderView.InvoiceNumber
        Get
			Return CType(Getter("InvoiceNumber"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property InvoiceDate() As Date Implements IARBatchReceiptOrderView.InvoiceDate
        Get
			Return CType(Getter("InvoiceDate"), Date)
		End Get
	End Property

    Public Overridable ReadOnly Property ProductCode() As String Implements IARBatchReceiptOrderView.ProductCode
        Get
			Return CType(Getter("ProductCode"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property ShortName() As String Implements IARBatchReceiptOrderView.ShortName
        Get
			Return CType(Getter("ShortName"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements IARBatchReceiptOrderView.BillMasterCustomerId
        Get
			Return CType(Getter("BillMasterCustomerId"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements IARBatchReceiptOrderView.BillSubCustomerId
        Get
			Return CType(Getter("BillSubCustomerId"), Integer)
		End Get
	End Property

    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IARBatchReceiptOrderView.ShipMasterCustomerId
        Get
			Return CType(Getter("ShipMasterCustomerId"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IARBatchReceiptOrderView.ShipSubCustomerId
        Get
			Return CType(Getter("ShipSubCustomerId"), Integer)
		End Get
	End Property

    Public Overridable ReadOnly Property BillLabelName() As String Implements IARBatchReceiptOrderView.BillLabelName
        Get
			Return CType(Getter("BillLabelName"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property ShipLabelName() As String Implements IARBatchReceiptOrderView.ShipLabelName
        Get
			Return CType(Getter("ShipLabelName"), String)
		End Get
	End Property

    Public Overridable ReadOnly Property ActualAmount() As Decimal Implements IARBatchReceiptOrderView.ActualAmount
        Get
			Return CType(Getter("ActualAmount"), Decimal)
		End Get
	End Property

	''' <summary>
	''' Returns descriptors for the interface's bindable properties, for use in data binding such as
	''' grid columns.
	''' </summary>
	Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection

		' VB array bounds are inclusive, so atts(0) holds exactly one attribute.
		Dim atts(0) As Global.System.Attribute
		' The order of these names sets the order of the returned descriptors, and so of bound
		' columns.
		Dim pds() As String = New String() {"OrganizationId","OrganizationUnitId","ReceiptNumber","Batch","OrderNumber","OrderLineNumber","BaseAmount","InvoiceNumber","InvoiceDate","ProductCode","ShortName","BillMasterCustomerId","BillSubCustomerId","ShipMasterCustomerId","ShipSubCustomerId","BillLabelName","ShipLabelName","ActualAmount"}

		atts(0) = New Global.System.ComponentModel.BindableAttribute(true)

		Dim properties As Global.System.ComponentModel.PropertyDescriptorCollection
		' The interface is mapped to its API type first; only properties marked Bindable(true)
		' pass the attribute filter.
		properties = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(IARBatchReceiptOrderView)), atts)

		' PropertyDescriptorCollection.Sort puts the named properties first in array order and
		' sorts any others after them by name.
		Return properties.Sort(pds)
    End Function

End Class
End Namespace
