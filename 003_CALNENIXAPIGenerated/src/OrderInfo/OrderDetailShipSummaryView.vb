' Presents one order detail shipping summary row as a business object. Each property reads its
' field by name through the inherited Getter, and only the two organization properties also write
' through setter. Each code-valued field appears twice: as a hidden ICode property and as a
' browsable String property that calls Getter for the same field with a True flag. ContainerType
' links the item to its list type. The shared PropertyDescriptors builds the bindable property set
' in a fixed column order.
Option Explicit On
Option Infer Off

Imports CALNENIX.API.Generated.Base
Imports CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CustomAttributes = CALNENIX.Shared.CustomAttributes

Namespace OrderInfo

		''' <summary>
		''' The class is marked Serializable, so the constructors include the
		''' SerializationInfo/StreamingContext form, which hands restoring state to BusinessObject.
		''' The other four constructors build an empty object, one owned by a collection, one bound
		''' to a DataRow, or one built from a schema.
		''' </summary>
		<Global.System.Serializable(),  _ 
   Global.System.ComponentModel.Description("Order Detail Ship Summary View")>  _
   Public Class OrderDetailShipSummaryView
    Inherits API.Core.BusinessObject
    Implements API.OrderInfo.IOrderDetailShipSummaryView

    #Region " Constructors  "

			Public Sub New()
				MyBase.new()
			End Sub
			
			Public Sub New(ByVal Container as API.Core.IBusinessObjectCollection)
				' Passing Nothing as the row gives an item that belongs to Container but has no
				' DataRow behind it yet.
				MyBase.new(Container, Nothing)
			End Sub

			Public Sub New(ByVal Container as API.Core.IBusinessObjectCollection, ByVal Row as Data.DataRow)
				MyBase.new(Container, Row)
			End Sub

			Public Sub New(ByVal Schema as API.Core.ISchema)
				MyBase.new(Schema)
			End Sub
            Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
                MyBase.new(info, context)
            End Sub

#End Region

#Region " Initialize Factory "

			''' <summary>
			''' Tells BusinessObject that OrderDetailShipSummaryViewList is the collection type for
			''' this item, so changing it pairs the item with a different list.
			''' </summary>
			Public Overrides ReadOnly Property ContainerType() As System.Type
					Get
						Return GetType(OrderDetailShipSummaryViewList)
					End Get
			End Property

#End Region

#Region " Object Properties "

    ''' <summary>
    ''' Each property below returns Getter's value for a field named by a string literal. That
    ''' string is the only link between the property and its stored field, so a mismatch after
    ''' renaming either one is not caught at compile time.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property OrderNumber As string Implements API.OrderInfo.IOrderDetailShipSummaryView.OrderNumber
      Get
        Return Getter("OrderNumber")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property OrderLineNumber As decimal Implements API.OrderInfo.IOrderDetailShipSummaryView.OrderLineNumber
      Get
        Return Getter("OrderLineNumber")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ProductDescription As string Implements API.OrderInfo.IOrderDetailShipSummaryView.ProductDescription
      Get
        Return Getter("ProductDescription")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property OrderQuantity As long Implements API.OrderInfo.IOrderDetailShipSummaryView.OrderQuantity
      Get
        Return Getter("OrderQuantity")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property DueDate As DateTime Implements API.OrderInfo.IOrderDetailShipSummaryView.DueDate
      Get
        Return Getter("DueDate")
      End Get
    End Property
    ''' <summary>
    ''' Browsable(False) keeps the raw ICode object out of property browsers. The String property
    ''' that follows is the browsable form of the same field.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(False)> _
		Public Overridable ReadOnly Property LineStatusCode As API.Core.ICode Implements API.OrderInfo.IOrderDetailShipSummaryView.LineStatusCode
      Get
        Return Getter("LineStatusCode")
      End Get
    End Property

  ''' <summary>
  ''' This property is neither Overridable nor part of the interface, and CodePropertyAttribute
  ''' names LineStatusCode as its source. The True argument to Getter selects a result that
  ''' DirectCast then requires to be a String or Nothing; any other runtime type raises
  ''' InvalidCastException.
  ''' </summary>
  <Browsable(True), CodePropertyAttribute("LineStatusCode"), _
  LocalDescription("This code property displays the code for the order detail line status."), _
  Utilities.LDisplayName("Line Status Code"), Category("Business")> _
  ReadOnly Property LineStatusCodeString() As String
  get
    Return DirectCast(Getter("LineStatusCode",True), String)
  End Get 
  End Property

    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property InvoiceNumber As string Implements API.OrderInfo.IOrderDetailShipSummaryView.InvoiceNumber
      Get
        Return Getter("InvoiceNumber")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property InvoiceDate As DateTime Implements API.OrderInfo.IOrderDetailShipSummaryView.InvoiceDate
      Get
        Return Getter("InvoiceDate")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(False)> _
		Public Overridable ReadOnly Property FulfillStatusCode As API.Core.ICode Implements API.OrderInfo.IOrderDetailShipSummaryView.FulfillStatusCode
      Get
        Return Getter("FulfillStatusCode")
      End Get
    End Property

  ''' <summary>
  ''' Follows the same pattern as LineStatusCodeString, reading FulfillStatusCode with the True flag
  ''' and a String cast.
  ''' </summary>
  <Browsable(True), CodePropertyAttribute("FulfillStatusCode"), _
  LocalDescription("This code property displays the code for the order detail fulfillment status."), _
  Utilities.LDisplayName("Fulfill Status Code"), Category("Business")> _
  ReadOnly Property FulfillStatusCodeString() As String
  get
    Return DirectCast(Getter("FulfillStatusCode",True), String)
  End Get 
  End Property

    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property FulfillDate As DateTime Implements API.OrderInfo.IOrderDetailShipSummaryView.FulfillDate
      Get
        Return Getter("FulfillDate")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property Batch As string Implements API.OrderInfo.IOrderDetailShipSummaryView.Batch
      Get
        Return Getter("Batch")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property PackageProductId As long Implements API.OrderInfo.IOrderDetailShipSummaryView.PackageProductId
      Get
        Return Getter("PackageProductId")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ShipMasterCustomerId As string Implements API.OrderInfo.IOrderDetailShipSummaryView.ShipMasterCustomerId
      Get
        Return Getter("ShipMasterCustomerId")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ShipSubCustomerId As Integer Implements API.OrderInfo.IOrderDetailShipSummaryView.ShipSubCustomerId
      Get
        Return Getter("ShipSubCustomerId")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ShipLabelName As string Implements API.OrderInfo.IOrderDetailShipSummaryView.ShipLabelName
      Get
        Return Getter("ShipLabelName")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property BaseBalanceAmount As decimal Implements API.OrderInfo.IOrderDetailShipSummaryView.BaseBalanceAmount
      Get
        Return Getter("BaseBalanceAmount")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property BaseBilledAmount As decimal Implements API.OrderInfo.IOrderDetailShipSummaryView.BaseBilledAmount
      Get
        Return Getter("BaseBilledAmount")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property AddedOn As DateTime Implements API.OrderInfo.IOrderDetailShipSummaryView.AddedOn
      Get
        Return Getter("AddedOn")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property AddedBy As string Implements API.OrderInfo.IOrderDetailShipSummaryView.AddedBy
      Get
        Return Getter("AddedBy")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ChangedOn As DateTime Implements API.OrderInfo.IOrderDetailShipSummaryView.ChangedOn
      Get
        Return Getter("ChangedOn")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ChangedBy As string Implements API.OrderInfo.IOrderDetailShipSummaryView.ChangedBy
      Get
        Return Getter("ChangedBy")
      End Get
    End Property
    ''' <summary>
    ''' OrganizationId and OrganizationUnitId are the only writable properties in this view. The
    ''' setter stores the value under the same field name that the getter reads.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(True)> _
		Public Overridable Property OrganizationId As string Implements API.OrderInfo.IOrderDetailShipSummaryView.OrganizationId
			Get
					Return getter("OrganizationId")
			End Get
			Set(ByVal Value As String)
					setter("OrganizationId",Value)
			End Set
		End Property
    
    <Global.System.ComponentModel.Browsable(True)> _
		Public Overridable Property OrganizationUnitId As string Implements API.OrderInfo.IOrderDetailShipSummaryView.OrganizationUnitId
			Get
					Return getter("OrganizationUnitId")
			End Get
			Set(ByVal Value As String)
					setter("OrganizationUnitId",Value)
			End Set
		End Property
    ''' <summary>
    ''' OrderTransactions is read through Getter like the scalar fields, but it does not appear in
    ''' the name list used by PropertyDescriptors.
    ''' </summary>
    <Global.System.ComponentModel.Browsable(True)> _
		Public Overridable ReadOnly Property OrderTransactions As API.AccountingInfo.IARTransactions Implements API.OrderInfo.IOrderDetailShipSummaryView.OrderTransactions
      Get
        Return Getter("OrderTransactions")
       End Get
     End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ActualBilledAmount As decimal Implements API.OrderInfo.IOrderDetailShipSummaryView.ActualBilledAmount
      Get
        Return Getter("ActualBilledAmount")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(True)> _
    Public Overridable  ReadOnly Property ActualBalanceAmount As decimal Implements API.OrderInfo.IOrderDetailShipSummaryView.ActualBalanceAmount
      Get
        Return Getter("ActualBalanceAmount")
      End Get
    End Property
    <Global.System.ComponentModel.Browsable(False)> _
		Public Overridable ReadOnly Property CurrencyCode As API.Core.ICode Implements API.OrderInfo.IOrderDetailShipSummaryView.CurrencyCode
      Get
        Return Getter("CurrencyCode")
      End Get
    End Property

  ''' <summary>
  ''' This is the browsable string form of CurrencyCode, and it has the same InvalidCastException
  ''' risk if Getter returns a non-String value.
  ''' </summary>
  <Browsable(True), CodePropertyAttribute("CurrencyCode"), _
  LocalDescription("This code property displays the code for the currency used in order detail."), _
  Utilities.LDisplayName("Currency Code"), Category("Business")> _
  ReadOnly Property CurrencyCodeString() As String
  get
    Return DirectCast(Getter("CurrencyCode",True), String)
  End Get 
  End Property

#End Region

#Region " Property Descriptors "
			''' <summary>
			''' Asks App.TypeCache for the properties of the concrete type mapped to the interface,
			''' filtered by a BindableAttribute(True) attribute. Sort(props) then returns a new
			''' collection with the 26 listed names first, in array order, and any other returned
			''' descriptors after them.
			''' </summary>
			Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
			  ' The order of this array is the order binding consumers see. OrderTransactions and
			  ' the three String code properties are not listed, so if they are returned at all
			  ' they come after these 26.
			  Dim props As String() = {"OrderNumber","OrderLineNumber","ProductDescription","OrderQuantity","DueDate","LineStatusCode" _
 ,"InvoiceNumber","InvoiceDate","FulfillStatusCode","FulfillDate","Batch","PackageProductId" _
 ,"ShipMasterCustomerId","ShipSubCustomerId","ShipLabelName","BaseBalanceAmount","BaseBilledAmount","AddedOn" _
 ,"AddedBy","ChangedOn","ChangedBy","OrganizationId","OrganizationUnitId","ActualBilledAmount" _
 ,"ActualBalanceAmount","CurrencyCode"}
			  Dim atts(0) as System.Attribute
			  atts(0) = New System.ComponentModel.BindableAttribute(True)
			  Dim list As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType( API.OrderInfo.IOrderDetailShipSummaryView)),atts)

				return list.Sort(props)
			End Function		
			
 #End Region


#Region " Data Descriptors "

	
#End Region

    End Class


End Namespace
