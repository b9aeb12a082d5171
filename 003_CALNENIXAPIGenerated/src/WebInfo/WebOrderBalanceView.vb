' Presents one order-balance record as typed properties: each getter reads a named field through
' the base class's Getter and converts it with CType, and the three amount properties also write
' back through Setter. The constructors only forward their arguments to BusinessObject, which
' attaches the object to a container, a data row, a schema or serialized data. ContainerType names
' the list type that holds these objects. The shared PropertyDescriptors function builds the
' bindable property descriptors for the interface's API type and returns them in a fixed column
' order.
Option Strict On
Option Explicit On

Namespace WebInfo

''' <summary>
'''  Web Order Balance View
''' </summary>
<Serializable()> _
<Global.System.ComponentModel.Description("Web Order Balance View")> _
Public Class WebOrderBalanceView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.WebInfo.IWebOrderBalanceView

#Region "Construction"

    ''' <summary>
    ''' Does no setup of its own and leaves all initialization to BusinessObject.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the object is attached to a container without any row data.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Hands both the owning collection and the backing row to the base, which every Getter and
    ''' Setter call below then goes through.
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
    ''' Has the standard deserialization signature, and both arguments go to the base unchanged, so
    ''' all restored state comes from BusinessObject.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new( info , context)
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Returns the collection type that holds these objects, not the object's own type.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Global.System.Type
        Get
            Return GetType(WebOrderBalanceViewList)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.OrderNumber
        Get
			' CType to String leaves a Nothing result as Nothing, so callers must handle a missing
			' order number.
			Return Ctype(Getter("OrderNumber"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.OrderLineNumber
        Get
			' If Getter returns Nothing, the value-type conversion gives 0. A value that cannot be
			' converted to Decimal raises InvalidCastException instead.
			Return Ctype(Getter("OrderLineNumber"), Decimal)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ProductId
        Get
			' Follows the same conversion rules as OrderLineNumber, with Long as the target, so a
			' Nothing result reads as 0.
			Return Ctype(Getter("ProductId"), Long)
        End Get
    End Property
    
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.OrganizationId
        Get
			Return Ctype(Getter("OrganizationId"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.OrganizationUnitId
        Get
			Return Ctype(Getter("OrganizationUnitId"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ParentProduct
        Get
			Return Ctype(Getter("ParentProduct"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ProductCode
        Get
			Return Ctype(Getter("ProductCode"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.Subsystem
        Get
			Return Ctype(Getter("Subsystem"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property InvoiceNumber() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.InvoiceNumber
        Get
			Return Ctype(Getter("InvoiceNumber"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property InvoiceDate() As Date Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.InvoiceDate
        Get
			' A Nothing result converts to Date's default value (Date.MinValue), which a caller
			' cannot tell apart from a real stored date.
			Return Ctype(Getter("InvoiceDate"), Date)
        End Get
    End Property
    
    Public Overridable ReadOnly Property DueDate() As Date Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.DueDate
        Get
			Return Ctype(Getter("DueDate"), Date)
        End Get
    End Property
    
    Public Overridable ReadOnly Property NoOfDays() As Integer Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.NoOfDays
        Get
			' A Nothing result reads as 0 here, as with the other numeric properties.
			Return Ctype(Getter("NoOfDays"), Integer)
        End Get
    End Property
    
    Public Overridable ReadOnly Property PayPriority() As Decimal Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.PayPriority
        Get
			Return Ctype(Getter("PayPriority"), Decimal)
        End Get
    End Property
    
    Public Overridable ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.LineStatusCode
        Get
			' The one-argument Getter call is cast to the ICode object, and LineStatusCodeString
			' below reads the same field in string form.
			Return Ctype(Getter("LineStatusCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property LineStatusCodeString() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.LineStatusCodeString
        Get
            ' Passing True to Getter for the same field name yields a String, so the code object
            ' and its text share one stored field. Unlike the ICode property, this one is not
            ' Overridable.
            Return Ctype(Getter("LineStatusCode", True), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.FulfillStatusCode
        Get
			Return Ctype(Getter("FulfillStatusCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property FulfillStatusCodeString() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.FulfillStatusCodeString
        Get
            ' Is the string counterpart of FulfillStatusCode and reads the same field with the
            ' True flag.
            Return Ctype(Getter("FulfillStatusCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property OrderQuantity() As Long Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.OrderQuantity
        Get
			Return Ctype(Getter("OrderQuantity"), Long)
        End Get
    End Property
    
    Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.Description
        Get
			Return Ctype(Getter("Description"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.BillMasterCustomerId
        Get
			Return Ctype(Getter("BillMasterCustomerId"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.BillSubCustomerId
        Get
			Return Ctype(Getter("BillSubCustomerId"), Integer)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ShipMasterCustomerId
        Get
			Return Ctype(Getter("ShipMasterCustomerId"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ShipSubCustomerId
        Get
			Return Ctype(Getter("ShipSubCustomerId"), Integer)
        End Get
    End Property
    
    Public Overridable ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.CurrencyCode
        Get
			Return Ctype(Getter("CurrencyCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property CurrencyCodeString() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.CurrencyCodeString
        Get
            ' Reads the CurrencyCode field in string form. PricingCurrencyCode below is a separate
            ' field that is already a plain String.
            Return Ctype(Getter("CurrencyCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property PricingCurrencyCode() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.PricingCurrencyCode
        Get
			Return Ctype(Getter("PricingCurrencyCode"), String)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ExchangeRate() As Decimal Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ExchangeRate
        Get
			Return Ctype(Getter("ExchangeRate"), Decimal)
        End Get
    End Property
    
    Public Overridable ReadOnly Property ExchangeRateDate() As Date Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ExchangeRateDate
        Get
			Return Ctype(Getter("ExchangeRateDate"), Date)
        End Get
    End Property
    
    Public Overridable ReadOnly Property AllowPaymentFlag() As Boolean Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.AllowPaymentFlag
        Get
			' A Nothing result converts to False, so a missing flag reads the same as a stored
			' false.
			Return Ctype(Getter("AllowPaymentFlag"), Boolean)
        End Get
    End Property
    
    Public Overridable ReadOnly Property AutoPayMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.AutoPayMethodCode
        Get
			Return Ctype(Getter("AutoPayMethodCode"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property AutoPayMethodCodeString() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.AutoPayMethodCodeString
        Get
            ' Is the string form of AutoPayMethodCode and reads the same field with the True flag.
            Return Ctype(Getter("AutoPayMethodCode", True), String)
        End Get
    End Property

    ''' <summary>
    ''' Is one of only three writable properties. The amount is held and returned as a String, not a
    ''' number, so formatting and parsing are left to callers.
    ''' </summary>
    Public Overridable Property BaseBalanceAmount() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.BaseBalanceAmount
        Get
			Return Ctype(Getter("BaseBalanceAmount"), String)
        End Get
        Set(ByVal Value As String)
            ' Value goes to Setter as given, and no check or conversion happens in this class
            ' first.
            Setter("BaseBalanceAmount", Value)
        End Set
    End Property
    
    Public Overridable Property BaseDeferredAmount() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.BaseDeferredAmount
        Get
			Return Ctype(Getter("BaseDeferredAmount"), String)
        End Get
        Set(ByVal Value As String)
            ' Stores the deferred amount through Setter under its own field name, in the same
            ' unparsed string form as the base balance.
            Setter("BaseDeferredAmount", Value)
        End Set
    End Property
    
    Public Overridable Property ActualBalanceAmount() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.ActualBalanceAmount
        Get
			Return Ctype(Getter("ActualBalanceAmount"), String)
        End Get
        Set(ByVal Value As String)
            ' Writes the actual balance string through Setter unchanged, like the other two amount
            ' setters.
            Setter("ActualBalanceAmount", Value)
        End Set
    End Property
    
    Public Overridable ReadOnly Property OrderCurrency() As String Implements CALNENIX.API.WebInfo.IWebOrderBalanceView.OrderCurrency
        Get
			Return Ctype(Getter("OrderCurrency"), String)
        End Get
    End Property
    
#End Region

#Region "Table Property Descriptors"

	Public Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
		' An upper bound of 30 gives 31 slots, one for each Overridable property from OrderNumber
		' to OrderCurrency. The four *String properties are left out, so Sort places them after
		' the listed names.
		Dim sortOrder(30) As String
		sortOrder(0) = "OrderNumber"
		sortOrder(1) = "OrderLineNumber"
		sortOrder(2) = "ProductId"
		sortOrder(3) = "OrganizationId"
		sortOrder(4) = "OrganizationUnitId"
		sortOrder(5) = "ParentProduct"
		sortOrder(6) = "ProductCode"
		sortOrder(7) = "Subsystem"
		sortOrder(8) = "InvoiceNumber"
		sortOrder(9) = "InvoiceDate"
		sortOrder(10) = "DueDate"
		sortOrder(11) = "NoOfDays"
		sortOrder(12) = "PayPriority"
		sortOrder(13) = "LineStatusCode"
		sortOrder(14) = "FulfillStatusCode"
		sortOrder(15) = "OrderQuantity"
		sortOrder(16) = "Description"
		sortOrder(17) = "BillMasterCustomerId"
		sortOrder(18) = "BillSubCustomerId"
		sortOrder(19) = "ShipMasterCustomerId"
		sortOrder(20) = "ShipSubCustomerId"
		sortOrder(21) = "CurrencyCode"
		sortOrder(22) = "PricingCurrencyCode"
		sortOrder(23) = "ExchangeRate"
		sortOrder(24) = "ExchangeRateDate"
		sortOrder(25) = "AllowPaymentFlag"
		sortOrder(26) = "AutoPayMethodCode"
		sortOrder(27) = "BaseBalanceAmount"
		sortOrder(28) = "BaseDeferredAmount"
		sortOrder(29) = "ActualBalanceAmount"
		sortOrder(30) = "OrderCurrency"
		' The single BindableAttribute(True) is passed as the filter for the properties TypeCache
		' returns.
		Dim attributes(0) As Global.System.Attribute
		attributes(0) = New  Global.System.ComponentModel.BindableAttribute(true)
		' The descriptors come from the type GetAPITypeForInterface maps IWebOrderBalanceView to,
		' not from GetType(WebOrderBalanceView) directly.
		Dim p As Global.System.ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebOrderBalanceView)), attributes)
		' Sort returns a new collection with the listed names first, in array order, followed by
		' any remaining descriptors sorted by name. The unsorted p is discarded.
		Return p.Sort(sortOrder)
	End Function

#End Region

End Class

End Namespace
