' Order master record exposed as a business object whose data is reached only through the base
' class's Getter and Setter, keyed by the property name as a string. Each typed property casts the
' Getter result with CType, and each settable one hands its value to Setter under the same key.
' The two code-typed fields also have String twins whose setters resolve a text value back into a
' code object through the current code's list. The related customer, detail, credit card and
' receipt type objects are read-only lookups on their own keys. PropertyDescriptors gives the
' bindable properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports System.Data
Imports System.Collections.Generic
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.AccountingInfo


Namespace OrderInfo
''' <summary>
''' Marked serializable; the constructor taking SerializationInfo and StreamingContext further down
''' is the deserialization form, and it passes both straight to the base class.
''' </summary>
<System.Serializable()> _
<System.ComponentModel.Description("Order Master Async")> _
Public Class OrderMasterAsync
	Inherits BusinessObject
	Implements IOrderMasterAsync

#Region "   Constructors    "

	''' <summary>
	''' Does nothing beyond the implicit call to the parameterless base constructor, so no
	''' container, row or schema is supplied.
	''' </summary>
	Public Sub New()
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection)
		' Passes Nothing for the row, so this overload supplies a container but no existing
		' DataRow.
		MyBase.New(Container, Nothing)
	End Sub

	Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		' Hands both the container and an existing DataRow to the base class unchanged.
		MyBase.New(Container, Row)
	End Sub

    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
              ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Restores state entirely in the base class; this class adds no serialized fields of its
        ' own.
        MyBase.New(info, context)
	End Sub

    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            ' Reports OrderMasterAsyncs as the collection type that goes with this object.
            Return GetType(OrderMasterAsyncs)
        End Get
    End Property

#End Region

#Region "   Properties  "

	Public Overridable Property OrderMasterAsyncId() As Long Implements IOrderMasterAsync.OrderMasterAsyncId
		Get
			' The key string must match the property name exactly; renaming one without the other
			' breaks the lookup. If Getter returns Nothing, CType gives 0 for this Long, while an
			' incompatible value such as DBNull throws InvalidCastException.
			Return CType(Me.Getter("OrderMasterAsyncId"), Long)
		End Get
		Set(ByVal Value As Long)
			Me.Setter("OrderMasterAsyncId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationId() As String Implements IOrderMasterAsync.OrganizationId
		Get
			Return CType(Me.Getter("OrganizationId"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("OrganizationId", Value)
		End Set
	End Property

	Public Overridable Property OrganizationUnitId() As String Implements IOrderMasterAsync.OrganizationUnitId
		Get
			Return CType(Me.Getter("OrganizationUnitId"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("OrganizationUnitId", Value)
		End Set
	End Property

	Public Overridable Property BillMasterCustomerId() As String Implements IOrderMasterAsync.BillMasterCustomerId
		Get
			Return CType(Me.Getter("BillMasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("BillMasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property BillSubCustomerId() As Int32 Implements IOrderMasterAsync.BillSubCustomerId
		Get
			' Kept as a separate Int32 next to BillMasterCustomerId, and each half is set
			' independently; a Nothing from Getter reads as 0.
			Return CType(Me.Getter("BillSubCustomerId"), Int32)
		End Get
		Set(ByVal Value As Int32)
			Me.Setter("BillSubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property ShipMasterCustomerId() As String Implements IOrderMasterAsync.ShipMasterCustomerId
		Get
			Return CType(Me.Getter("ShipMasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("ShipMasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property ShipSubCustomerId() As Int32 Implements IOrderMasterAsync.ShipSubCustomerId
		Get
			Return CType(Me.Getter("ShipSubCustomerId"), Int32)
		End Get
		Set(ByVal Value As Int32)
			Me.Setter("ShipSubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property OrderDate() As Date Implements IOrderMasterAsync.OrderDate
		Get
			' A Nothing from Getter converts to Date.MinValue (1/1/0001) rather than failing.
			Return CType(Me.Getter("OrderDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Me.Setter("OrderDate", Value)
		End Set
	End Property

	Public Overridable Property ProcessedToProductionFlag() As Boolean Implements IOrderMasterAsync.ProcessedToProductionFlag
		Get
			' A Nothing from Getter reads as False, so an unset flag and an explicit False look
			' the same.
			Return CType(Me.Getter("ProcessedToProductionFlag"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			Me.Setter("ProcessedToProductionFlag", Value)
		End Set
	End Property

	Public Overridable Property ProcessedToProductionDate() As Date Implements IOrderMasterAsync.ProcessedToProductionDate
		Get
			Return CType(Me.Getter("ProcessedToProductionDate"), Date)
		End Get
		Set(ByVal Value As Date)
			Me.Setter("ProcessedToProductionDate", Value)
		End Set
	End Property

	Public Overridable Property Batch() As String Implements IOrderMasterAsync.Batch
		Get
			Return CType(Me.Getter("Batch"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("Batch", Value)
		End Set
	End Property

	Public Overridable Property ReceiptTypeCode() As ICode Implements IOrderMasterAsync.ReceiptTypeCode
		Get
			' Holds the code object itself; ReceiptTypeCodeString below reads and writes the same
			' key as text.
			Return CType(Me.Getter("ReceiptTypeCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Me.Setter("ReceiptTypeCode", Value)
		End Set
	End Property

	Public Property ReceiptTypeCodeString() As String Implements IOrderMasterAsync.ReceiptTypeCodeString
		Get
			' Uses the Getter overload with True on the same key and casts the result to String,
			' giving the text form instead of the ICode object.
			Return CType(Me.Getter("ReceiptTypeCode", True), String)
		End Get
		Set(ByVal Value As String)
			' Needs ReceiptTypeCode to be non-Nothing, since List is called on the current code;
			' otherwise a NullReferenceException is thrown. The result goes through the
			' ReceiptTypeCode property, so the Setter call there stores it.
			Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable Property CheckReference() As String Implements IOrderMasterAsync.CheckReference
		Get
			Return CType(Me.Getter("CheckReference"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("CheckReference", Value)
		End Set
	End Property

	Public Overridable Property CCTransactionId() As String Implements IOrderMasterAsync.CCTransactionId
		Get
			Return CType(Me.Getter("CCTransactionId"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("CCTransactionId", Value)
		End Set
	End Property

	Public Overridable Property PayorMasterCustomerId() As String Implements IOrderMasterAsync.PayorMasterCustomerId
		Get
			Return CType(Me.Getter("PayorMasterCustomerId"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("PayorMasterCustomerId", Value)
		End Set
	End Property

	Public Overridable Property PayorSubCustomerId() As Int32 Implements IOrderMasterAsync.PayorSubCustomerId
		Get
			Return CType(Me.Getter("PayorSubCustomerId"), Int32)
		End Get
		Set(ByVal Value As Int32)
			Me.Setter("PayorSubCustomerId", Value)
		End Set
	End Property

	Public Overridable Property ProcessingStatusCode() As ICode Implements IOrderMasterAsync.ProcessingStatusCode
		Get
			Return CType(Me.Getter("ProcessingStatusCode"), ICode)
		End Get
		Set(ByVal Value As ICode)
			Me.Setter("ProcessingStatusCode", Value)
		End Set
	End Property

	Public Property ProcessingStatusCodeString() As String Implements IOrderMasterAsync.ProcessingStatusCodeString
		Get
			Return CType(Me.Getter("ProcessingStatusCode", True), String)
		End Get
		Set(ByVal Value As String)
			' Same pattern as ReceiptTypeCodeString: ProcessingStatusCode must already hold a code
			' object before a string can be assigned.
			Me.ProcessingStatusCode = Me.ProcessingStatusCode.List(Value).ToCodeObject()
		End Set
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements IOrderMasterAsync.AddedOn
		Get
			' The audit fields have no setter here, so their values only come from whatever the
			' Getter returns.
			Return CType(Me.Getter("AddedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property AddedBy() As String Implements IOrderMasterAsync.AddedBy
		Get
			Return CType(Me.Getter("AddedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements IOrderMasterAsync.ChangedOn
		Get
			Return CType(Me.Getter("ChangedOn"), Date)
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements IOrderMasterAsync.ChangedBy
		Get
			Return CType(Me.Getter("ChangedBy"), String)
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IOrderMasterAsync.ConcurrencyId
		Get
			' Read-only; this class never writes it, so any change must come from outside these
			' properties.
			Return CType(Me.Getter("ConcurrencyId"), Long)
		End Get
	End Property

	Public Overridable ReadOnly Property Details() As IOrderDetailAsyncs Implements IOrderMasterAsync.Details
		Get
			' Only a getter, so callers cannot swap the detail collection reference through this
			' property.
			Return CType(Me.Getter("Details"), IOrderDetailAsyncs)
		End Get
	End Property

    Public Overridable ReadOnly Property BillCustomerInfo As ICustomer Implements IOrderMasterAsync.BillCustomerInfo
        Get
            ' A separate key from BillMasterCustomerId and BillSubCustomerId; this property has no
            ' setter, and those ids are changed through their own properties.
            Return CType(Me.Getter("BillCustomerInfo"), ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property ShipCustomerInfo As ICustomer Implements IOrderMasterAsync.ShipCustomerInfo
        Get
            Return CType(Me.Getter("ShipCustomerInfo"), ICustomer)
        End Get
    End Property

    Public Overridable ReadOnly Property PayorInfo As ICustomer Implements IOrderMasterAsync.PayorInfo
        Get
            Return CType(Me.Getter("PayorInfo"), ICustomer)
        End Get
    End Property

    Public Overridable Property OrderNumber() As String Implements IOrderMasterAsync.OrderNumber
        Get
            Return CType(Me.Getter("OrderNumber"), String)
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrderNumber", Value)
        End Set
    End Property

	Public Overridable Property OrderRejectReason() As String Implements IOrderMasterAsync.OrderRejectReason
		Get
			Return CType(Me.Getter("OrderRejectReason"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("OrderRejectReason", Value)
		End Set
	End Property

	Public Overridable ReadOnly Property CreditCardReqAnswer() As ICreditCardReqAnswer Implements IOrderMasterAsync.CreditCardReqAnswer
		Get
			' Read-only lookup cast to ICreditCardReqAnswer; a value of another type throws
			' InvalidCastException.
			Return CType(Me.Getter("CreditCardReqAnswer"), ICreditCardReqAnswer)
		End Get
	End Property

	Public Overridable ReadOnly Property ReceiptTypeInfo() As IARReceiptType Implements IOrderMasterAsync.ReceiptTypeInfo
		Get
			Return CType(Me.Getter("ReceiptTypeInfo"), IARReceiptType)
		End Get
	End Property

	Public Overridable Property CurrencyCode() As String Implements IOrderMasterAsync.CurrencyCode
		Get
			Return CType(Me.Getter("CurrencyCode"), String)
		End Get
		Set(ByVal Value As String)
			Me.Setter("CurrencyCode", Value)
		End Set
	End Property

	Public Overridable Property ReceiptNumber() As Decimal Implements IOrderMasterAsync.ReceiptNumber
		Get
			' Stored as Decimal; a Nothing from Getter reads as 0D.
			Return CType(Me.Getter("ReceiptNumber"), Decimal)
		End Get
		Set(ByVal Value As Decimal)
			Me.Setter("ReceiptNumber", Value)
		End Set
	End Property


#End Region

#Region "   PropertyDescriptors  "

	''' <summary>
	''' Shared and Shadows, so it hides any base member of the same name and is called on the type
	''' without an instance.
	''' </summary>
	Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		' Lists the 26 bindable data fields in display order; the string twins and the
		' related-object properties are left out, so they are not pinned to a position.
		Dim Props() As String = {"OrderMasterAsyncId", "OrganizationId", "OrganizationUnitId", "BillMasterCustomerId", "BillSubCustomerId", "ShipMasterCustomerId", "ShipSubCustomerId", "OrderDate", "ProcessedToProductionFlag", "ProcessedToProductionDate", "Batch", "ReceiptTypeCode", "CheckReference", "CCTransactionId", "PayorMasterCustomerId", "PayorSubCustomerId", "ProcessingStatusCode", "AddedOn", "AddedBy", "ChangedOn", "ChangedBy", "ConcurrencyId", "OrderNumber", "OrderRejectReason", "CurrencyCode", "ReceiptNumber"}
		Dim Attribs() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
		' Gets the descriptors of the API type resolved for IOrderMasterAsync, passing the
		' Bindable(True) attribute array along with it.
		Dim Props2 As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IOrderMasterAsync)), Attribs)
		' Sort puts the properties named in Props first, in that order, followed by any others in
		' default alphabetical order, and returns a new collection.
		Return Props2.Sort(Props)
	End Function

#End Region

End Class
End Namespace
