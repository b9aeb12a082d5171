' Exposes one AR refund record as a read-only business object. Each interface property reads a
' named column through the base class Getter and casts it to the declared type. Every constructor
' hands its arguments straight to BusinessObject, so an instance can start empty, be bound to an
' owning collection with or without a DataRow, be built from a schema, or be rebuilt from
' serialization data. ContainerType pairs the item with ARRefundInfoViewList. The shared
' PropertyDescriptors function returns bindable descriptors ordered by the same column names the
' getters read.
Imports System
Imports CALNENIX.API.Core
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Generated.Shared
Imports CALNENIX.Shared
Namespace AccountingInfo
	''' <summary>
	''' The Serializable attribute and the (SerializationInfo, StreamingContext) constructor let the
	''' runtime restore an instance, and the Description text is what component-model tools show for
	''' the type.
	''' </summary>
	<Serializable(), _
	Description("AR Refund Info View")> _
	Public Class ARRefundInfoView
			Inherits BusinessObject
			Implements IARRefundInfoView
					
#Region " Constructors "

	Public Sub New()
		MyBase.new()
	End Sub
	
	Public Sub New(ByVal Container as IBusinessObjectCollection)
		' Passing Nothing as the row attaches the object to its container with no data yet, so
		' what the getters return until a row exists depends on BusinessObject.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container as IBusinessObjectCollection, ByVal Row as DataRow)
		MyBase.New(Container, Row)
	End Sub

	Public Sub New(ByVal Schema As ISchema)
		MyBase.new(Schema)
	End Sub
	
	Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
		MyBase.new(info, context)
	End Sub
		
#End Region

#Region " Properties "

	''' <summary>
	''' The base class asks this to learn which collection type holds the object, so a change here
	''' must stay in step with ARRefundInfoViewList.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType As Type
		Get
				Return GetType(ARRefundInfoViewList)
		End Get
	End Property
	
	Public Overridable ReadOnly Property TransactionDate() As DateTime Implements IARRefundInfoView.TransactionDate
		Get
			' Casting to a value type means a Nothing from Getter comes back as DateTime's default
			' value, while any other non-date value raises InvalidCastException; the same holds
			' for the Long, Decimal, Integer and Boolean properties below.
			Return CType(Getter("TransactionDate"),DateTime)
		End Get
	End Property
			
	Public Overridable ReadOnly Property VoucherNumber() As Long Implements IARRefundInfoView.VoucherNumber
		Get
			Return CType(Getter("VoucherNumber"),Long)
		End Get
	End Property
			
	Public Overridable ReadOnly Property RefundAmount() As Decimal Implements IARRefundInfoView.RefundAmount
		Get
			Return CType(Getter("RefundAmount"),Decimal)
		End Get
	End Property
			
	Public Overridable ReadOnly Property VoucherLabelName() As String Implements IARRefundInfoView.VoucherLabelName
		Get
			Return CType(Getter("VoucherLabelName"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property VoucherStatusCode( ) As ICode Implements IARRefundInfoView.VoucherStatusCode
		Get
			' The column is returned as an ICode object rather than a plain string; the string
			' form is exposed separately below.
			Return CType(Getter("VoucherStatusCode"),ICode)
		End Get
	End Property
			
	''' <summary>
	''' This reads the same VoucherStatusCode column but passes True as Getter's second argument and
	''' casts to String. It is neither Overridable nor part of IARRefundInfoView, and it is absent
	''' from the descriptor list, so bound views using PropertyDescriptors will not show it.
	''' </summary>
	Public ReadOnly Property VoucherStatusCodeString() As String
		Get
			Return CType(Getter("VoucherStatusCode",True),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property Comments() As String Implements IARRefundInfoView.Comments
		Get
			Return CType(Getter("Comments"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property VoucherMasterCustomerId() As String Implements IARRefundInfoView.VoucherMasterCustomerId
		Get
			Return CType(Getter("VoucherMasterCustomerId"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property VoucherSubCustomerId() As String Implements IARRefundInfoView.VoucherSubCustomerId
		Get
			Return CType(Getter("VoucherSubCustomerId"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property CheckDate() As DateTime Implements IARRefundInfoView.CheckDate
		Get
			Return CType(Getter("CheckDate"),DateTime)
		End Get
	End Property
			
	Public Overridable ReadOnly Property CheckNumber() As String Implements IARRefundInfoView.CheckNumber
		Get
			Return CType(Getter("CheckNumber"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property CreditCardFlag() As Boolean Implements IARRefundInfoView.CreditCardFlag
		Get
			Return CType(Getter("CreditCardFlag"),Boolean)
		End Get
	End Property
			
	Public Overridable ReadOnly Property CCAuthorization() As String Implements IARRefundInfoView.CCAuthorization
		Get
			Return CType(Getter("CCAuthorization"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property AddedOn() As DateTime Implements IARRefundInfoView.AddedOn
		Get
			Return CType(Getter("AddedOn"),DateTime)
		End Get
	End Property
			
	Public Overridable ReadOnly Property AddedBy() As String Implements IARRefundInfoView.AddedBy
		Get
			Return CType(Getter("AddedBy"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property ChangedOn() As DateTime Implements IARRefundInfoView.ChangedOn
		Get
			Return CType(Getter("ChangedOn"),DateTime)
		End Get
	End Property
			
	Public Overridable ReadOnly Property ChangedBy() As String Implements IARRefundInfoView.ChangedBy
		Get
			Return CType(Getter("ChangedBy"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements IARRefundInfoView.BillMasterCustomerId
		Get
			Return CType(Getter("BillMasterCustomerId"),String)
		End Get
	End Property
			
	''' <summary>
	''' Bill and ship sub-customer ids are Integer, while the voucher and receipt sub-customer ids
	''' are String, so comparing them across these pairs needs a conversion.
	''' </summary>
	Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements IARRefundInfoView.BillSubCustomerId
		Get
			Return CType(Getter("BillSubCustomerId"),Integer)
		End Get
	End Property
			
	Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements IARRefundInfoView.ShipMasterCustomerId
		Get
			Return CType(Getter("ShipMasterCustomerId"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements IARRefundInfoView.ShipSubCustomerId
		Get
			Return CType(Getter("ShipSubCustomerId"),Integer)
		End Get
	End Property
			
	Public Overridable ReadOnly Property OrderNumber() As String Implements IARRefundInfoView.OrderNumber
		Get
			Return CType(Getter("OrderNumber"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property InvoiceNumber() As String Implements IARRefundInfoView.InvoiceNumber
		Get
			Return CType(Getter("InvoiceNumber"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property ReceiptMasterCustomerId() As String Implements IARRefundInfoView.ReceiptMasterCustomerId
		Get
			Return CType(Getter("ReceiptMasterCustomerId"),String)
		End Get
	End Property
			
	Public Overridable ReadOnly Property ReceiptSubCustomerId() As String Implements IARRefundInfoView.ReceiptSubCustomerId
		Get
			Return CType(Getter("ReceiptSubCustomerId"),String)
		End Get
	End Property
			
#End Region
						
#Region " Property Descriptors "
	
	''' <summary>
	''' Shadows hides the base class's shared function of the same name, so callers reach this list
	''' only through this type or a reference to it.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
		' The order of these names sets the order of the returned descriptors; a renamed or added
		' property needs a matching entry here.
		Dim props() As System.String = new System.String() _
							{"TransactionDate", _
		 					"VoucherNumber", _
		 					"RefundAmount", _
		 					"VoucherLabelName", _
		 					"VoucherStatusCode", _
		 					"Comments", _
		 					"VoucherMasterCustomerId", _
		 					"VoucherSubCustomerId", _
		 					"CheckDate", _
		 					"CheckNumber", _
		 					"CreditCardFlag", _
		 					"CCAuthorization", _
		 					"AddedOn", _
		 					"AddedBy", _
		 					"ChangedOn", _
		 					"ChangedBy", _
		 					"BillMasterCustomerId", _
		 					"BillSubCustomerId", _
		 					"ShipMasterCustomerId", _
		 					"ShipSubCustomerId", _
		 					"OrderNumber", _
		 					"InvoiceNumber", _
		 					"ReceiptMasterCustomerId", _
		 					"ReceiptSubCustomerId"}
		' Only properties marked Bindable(True) pass this filter.
		Dim attrs() as Attribute = new Attribute() {new BindableAttribute(True)}
		' The interface is mapped to an API type, that type's cached bindable properties are
		' fetched, and the result is sorted by the name array above.
		return (App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IARRefundInfoView)), attrs)).Sort(props)
	End function


#End Region
	
	End Class
End Namespace
