' Exposes one row of the order invoice summary as a read-only business object. Each property reads
' a named field through the inherited Getter and converts it to the type the interface declares.
' The field names passed to Getter must match the Name values in the companion list's schema, so
' renaming one side alone breaks the lookup. ContainerType ties each item to
' OrderInvoiceSummaryViewList, and PropertyDescriptors fixes the order in which bound controls
' show the fields.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX
Imports System.ComponentModel
Imports CALNENIX.API.Core

Namespace OrderInfo

  <Serializable(), Description("Order Invoice Summary View")> _
  Public Class OrderInvoiceSummaryView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderInvoiceSummaryView

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the item belongs to a container but starts without row data;
    ''' the next overload supplies a DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; it hands info and
    ''' context straight to the base class.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    Public Overrides ReadOnly Property ContainerType() As Type
      Get
        ' Returns the concrete list class rather than its interface, so base code that creates or
        ' checks a container gets OrderInvoiceSummaryViewList.
        Return GetType(OrderInvoiceSummaryViewList)
      End Get
    End Property

#Region " Properties "

    <Description("This value property displays the order number.")> _
    Public Overridable ReadOnly Property OrderNumber() As String Implements API.OrderInfo.IOrderInvoiceSummaryView.OrderNumber
      Get
        ' CStr turns a Nothing value into Nothing, not into an empty string, so callers must allow
        ' for a null order number.
        Return CStr(Getter("OrderNumber"))
      End Get
    End Property

    <Description("This value property displays the order line number.")> _
    Public Overridable ReadOnly Property OrderLineNumber() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.OrderLineNumber
      Get
        ' If Getter yields Nothing, CDec converts it to 0 instead of throwing.
        Return CDec(Getter("OrderLineNumber"))
      End Get
    End Property

    <Description("This value property displays the invoice number.")> _
    Public Overridable ReadOnly Property InvoiceNumber() As String Implements API.OrderInfo.IOrderInvoiceSummaryView.InvoiceNumber
      Get
        Return CStr(Getter("InvoiceNumber"))
      End Get
    End Property

    <Description("This value property displays the description.")> _
    Public Overridable ReadOnly Property Description() As String Implements API.OrderInfo.IOrderInvoiceSummaryView.Description
      Get
        Return CStr(Getter("Description"))
      End Get
    End Property

    <Description("This code property displays the Line Status code.")> _
    Public Overridable ReadOnly Property LineStatusCode() As API.Core.ICode Implements API.OrderInfo.IOrderInvoiceSummaryView.LineStatusCode
      Get
        ' CType to an interface throws InvalidCastException if the stored value does not implement
        ' ICode.
        Return CType(Getter("LineStatusCode"), API.Core.ICode)
      End Get
    End Property
    Public ReadOnly Property LineStatusCodeString() As String Implements API.OrderInfo.IOrderInvoiceSummaryView.LineStatusCodeString
      Get
        ' Reads the same LineStatusCode key with True as the second argument and passes the result
        ' through CStr, giving a string companion to the ICode property above.
        Return CStr(Getter("LineStatusCode", True))
      End Get
    End Property

    <Description("This value property displays the base net billed amount.")> _
    Public Overridable ReadOnly Property BaseNetBilledAmount() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.BaseNetBilledAmount
      Get
        Return CDec(Getter("BaseNetBilledAmount"))
      End Get
    End Property

    <Description("This value property displays the base posted paid amount.")> _
    Public Overridable ReadOnly Property BasePostedPaidAmount() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.BasePostedPaidAmount
      Get
        Return CDec(Getter("BasePostedPaidAmount"))
      End Get
    End Property

    <Description("This value property displays the base balance amount.")> _
    Public Overridable ReadOnly Property BaseBalanceAmount() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.BaseBalanceAmount
      Get
        Return CDec(Getter("BaseBalanceAmount"))
      End Get
    End Property

    <Description("This value property displays the pay priority.")> _
    Public Overridable ReadOnly Property PayPriority() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.PayPriority
      Get
        Return CDec(Getter("PayPriority"))
      End Get
    End Property

    <Description("This value property displays the actual balance amount.")> _
    Public Overridable ReadOnly Property ActualBalanceAmount() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.ActualBalanceAmount
      Get
        Return CDec(Getter("ActualBalanceAmount"))
      End Get
    End Property

    <Description("This value property displays the actual net billed amount.")> _
    Public Overridable ReadOnly Property ActualNetBilledAmount() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.ActualNetBilledAmount
      Get
        Return CDec(Getter("ActualNetBilledAmount"))
      End Get
    End Property

    <Description("This value property displays the actual posted paid amount.")> _
    Public Overridable ReadOnly Property ActualPostedPaidAmount() As Decimal Implements API.OrderInfo.IOrderInvoiceSummaryView.ActualPostedPaidAmount
      Get
        Return CDec(Getter("ActualPostedPaidAmount"))
      End Get
    End Property

    <Description("This code property displays the Currency code.")> _
    Public Overridable ReadOnly Property CurrencyCode() As API.Core.ICode Implements API.OrderInfo.IOrderInvoiceSummaryView.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), API.Core.ICode)
      End Get
    End Property
    Public ReadOnly Property CurrencyCodeString() As String Implements API.OrderInfo.IOrderInvoiceSummaryView.CurrencyCodeString
      Get
        ' Same pattern as LineStatusCodeString: the CurrencyCode key with the True flag, converted
        ' by CStr.
        Return CStr(Getter("CurrencyCode", True))
      End Get
    End Property

    ''' <summary>
    ''' This is the only property with a setter. Reads use CDate, which turns a Nothing value into
    ''' the default DateTime.
    ''' </summary>
    <Description("This value property displays the invoice date.")> _
    Public Overridable Property InvoiceDate() As DateTime Implements API.OrderInfo.IOrderInvoiceSummaryView.InvoiceDate
      Get
        Return CDate(Getter("InvoiceDate"))
      End Get
      Set(ByVal Value As DateTime)
        ' Writes go through the inherited Setter under the same key that the getter reads.
        Setter("InvoiceDate", Value)
      End Set
    End Property

#End Region

#Region " Property Helpers "

    ''' <summary>
    ''' Shadows hides any shared PropertyDescriptors on the base class. The list's
    ''' PropertyDescriptors locates this method by name through reflection.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
      ' VB array bounds are upper bounds, so (13) gives the 14 slots filled below.
      Dim PropertyNames(13) As String
      Dim Attrs(0) As System.Attribute

      PropertyNames(0) = "OrderNumber"
      PropertyNames(1) = "OrderLineNumber"
      PropertyNames(2) = "InvoiceNumber"
      PropertyNames(3) = "Description"
      PropertyNames(4) = "LineStatusCode"
      PropertyNames(5) = "BaseNetBilledAmount"
      PropertyNames(6) = "BasePostedPaidAmount"
      PropertyNames(7) = "BaseBalanceAmount"
      PropertyNames(8) = "PayPriority"
      PropertyNames(9) = "ActualBalanceAmount"
      PropertyNames(10) = "ActualNetBilledAmount"
      PropertyNames(11) = "ActualPostedPaidAmount"
      PropertyNames(12) = "CurrencyCode"
      PropertyNames(13) = "InvoiceDate"
      ' Only descriptors carrying Bindable(True) pass the filter in GetProperties.
      Attrs(0) = New BindableAttribute(True)
      ' The concrete type is resolved from the interface through App, so the descriptors come from
      ' whichever class App maps to IOrderInvoiceSummaryView.
      Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.OrderInfo.IOrderInvoiceSummaryView)), Attrs)
      ' Sort(String()) puts the named descriptors first, in array order, and the rest after them.
      ' For example, InvoiceDate comes last among the 14 names even though the schema declares it
      ' before the code properties.
      Return props.Sort(PropertyNames)
    End Function

#End Region

  End Class

End Namespace
