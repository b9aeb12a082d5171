' Exposes one row of an order-balance view as a business object that is mostly read-only. Each
' property reads a named field through the inherited Getter and casts the Object result to the
' type the IOrderBalanceView interface declares. Five amount properties also write back through
' Setter. Instances are built empty, from a schema, from a container alone, from a container plus
' a DataRow, or by deserialization, and ContainerType ties them to OrderBalanceViewList. Fields
' holding codes are offered twice, as an ICode and as a String read from the same field key.
' PropertyDescriptors returns a bindable descriptor set in a fixed property order.
Option Strict On
Option Explicit On

Imports CALNENIX.Shared
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core.Utility

Namespace OrderInfo

  ''' <summary>
  ''' Serializable lets instances be serialized, and the Description attribute supplies display text
  ''' read through System.ComponentModel. The class declares no fields of its own, so all state sits
  ''' in the inherited storage reached through Getter and Setter.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("Order Balance View")> _
  Public Class OrderBalanceView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.OrderInfo.IOrderBalanceView

#Region "Constructors"
    ''' <summary>
    ''' Defers entirely to the base parameterless constructor; use one of the overloads below when
    ''' the object must belong to a collection or wrap existing data.
    ''' </summary>
    Sub New()
      MyBase.New()
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      ' Passes Nothing as the row, so the object joins the container without a DataRow; compare
      ' the next overload, which supplies one.
      MyBase.New(Container, Nothing)
    End Sub

    Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      ' Container and Row are handed to the base unchanged; how the row's data reaches Getter is
      ' decided there, not in this class.
      MyBase.New(Container, Row)
    End Sub

    Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
      ' Schema-based construction; the lowercase "new" is the same keyword, since Visual Basic is
      ' case-insensitive.
      MyBase.new(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' This (SerializationInfo, StreamingContext) signature is the one .NET deserialization looks
      ' for on ISerializable types; both arguments go to the base unchanged.
      MyBase.New(info, context)
    End Sub

    Public Overrides ReadOnly Property ContainerType() As System.Type
      Get
        ' Overrides the base property so the collection type reported for this object is
        ' OrderBalanceViewList.
        Return GetType(OrderBalanceViewList)
      End Get
    End Property

#End Region


#Region "Property OrderNumber"
    Public Overridable ReadOnly Property OrderNumber() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrderNumber
      Get
        ' Option Strict forbids implicit narrowing from the Object that Getter returns, hence the
        ' explicit CType here and in every getter; for a String target a Nothing result passes
        ' through as Nothing.
        Return CType(Getter("OrderNumber"), String)
      End Get
    End Property
#End Region

#Region "Property OrderLineNumber"
    Public Overridable ReadOnly Property OrderLineNumber() As Integer Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrderLineNumber
      Get
        ' For value-typed targets such as this Integer, CType of a Nothing result yields 0 rather
        ' than throwing, so callers cannot tell a missing value from a stored zero.
        Return CType(Getter("OrderLineNumber"), Integer)
      End Get
    End Property
#End Region

#Region "Property ProductId"
    Public Overridable ReadOnly Property ProductId() As Long Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ProductId
      Get
        ' CType converts a boxed value of another numeric type to Long by Visual Basic's runtime
        ' rules; a string that does not parse as a number throws InvalidCastException.
        Return CType(Getter("ProductId"), Long)
      End Get
    End Property
#End Region

#Region "Property OrganizationId"
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property
#End Region

#Region "Property OrganizationUnitId"
    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property
#End Region

#Region "Property ParentProduct"
    Public Overridable ReadOnly Property ParentProduct() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ParentProduct
      Get
        Return CType(Getter("ParentProduct"), String)
      End Get
    End Property
#End Region

#Region "Property ProductCode"
    Public Overridable ReadOnly Property ProductCode() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ProductCode
      Get
        Return CType(Getter("ProductCode"), String)
      End Get
    End Property
#End Region

#Region "Property Subsystem"
    Public Overridable ReadOnly Property Subsystem() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.Subsystem
      Get
        Return CType(Getter("Subsystem"), String)
      End Get
    End Property
#End Region

#Region "Property InvoiceNumber"
    Public Overridable ReadOnly Property InvoiceNumber() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.InvoiceNumber
      Get
        Return CType(Getter("InvoiceNumber"), String)
      End Get
    End Property
#End Region

#Region "Property InvoiceDate"
    Public Overridable ReadOnly Property InvoiceDate() As Date Implements CALNENIX.API.OrderInfo.IOrderBalanceView.InvoiceDate
      Get
        ' Date is a value type, so a Nothing result becomes Date's default of midnight on 1
        ' January of year 1 rather than an empty value.
        Return CType(Getter("InvoiceDate"), Date)
      End Get
    End Property
#End Region

#Region "Property DueDate"
    Public Overridable ReadOnly Property DueDate() As Date Implements CALNENIX.API.OrderInfo.IOrderBalanceView.DueDate
      Get
        Return CType(Getter("DueDate"), Date)
      End Get
    End Property
#End Region

#Region "Property NoOfDays"
    Public Overridable ReadOnly Property NoOfDays() As Integer Implements CALNENIX.API.OrderInfo.IOrderBalanceView.NoOfDays
      Get
        Return CType(Getter("NoOfDays"), Integer)
      End Get
    End Property
#End Region

#Region "Property PayPriority"
    Public Overridable ReadOnly Property PayPriority() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.PayPriority
      Get
        Return CType(Getter("PayPriority"), Decimal)
      End Get
    End Property
#End Region

#Region "Property LineStatusCode"
    Public Overridable ReadOnly Property LineStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderBalanceView.LineStatusCode
      Get
        ' The cast throws InvalidCastException if the stored object does not implement ICode; a
        ' Nothing result passes through as Nothing.
        Return CType(Getter("LineStatusCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    ''' <summary>
    ''' Not Overridable, unlike LineStatusCode, so a subclass that overrides the ICode property
    ''' still gets this string from the base field lookup.
    ''' </summary>
    Public ReadOnly Property LineStatusCodeString() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.LineStatusCodeString
      Get
        ' Reads the same LineStatusCode key as the property above but passes True as Getter's
        ' second argument and casts the result to String, so both forms come from one stored
        ' field. The same pairing is used for FulfillStatusCode, CurrencyCode, AutoPayMethodCode
        ' and LineTypeCode.
        Return CType(Getter("LineStatusCode", True), String)
      End Get
    End Property
#End Region

#Region "Property FulfillStatusCode"
    Public Overridable ReadOnly Property FulfillStatusCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderBalanceView.FulfillStatusCode
      Get
        Return CType(Getter("FulfillStatusCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    Public ReadOnly Property FulfillStatusCodeString() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.FulfillStatusCodeString
      Get
        Return CType(Getter("FulfillStatusCode", True), String)
      End Get
    End Property
#End Region

#Region "Property OrderQuantity"
    Public Overridable ReadOnly Property OrderQuantity() As Long Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrderQuantity
      Get
        Return CType(Getter("OrderQuantity"), Long)
      End Get
    End Property
#End Region

#Region "Property Description"
    Public Overridable ReadOnly Property Description() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.Description
      Get
        Return CType(Getter("Description"), String)
      End Get
    End Property
#End Region

#Region "Property BillMasterCustomerId"
    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BillMasterCustomerId
      Get
        ' The bill-to party is read as two fields of different types, a String master id and an
        ' Integer sub id. The ship-to pair below has the same shape, so a Nothing sub id reads as
        ' 0 in both.
        Return CType(Getter("BillMasterCustomerId"), String)
      End Get
    End Property
#End Region

#Region "Property BillSubCustomerId"
    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BillSubCustomerId
      Get
        Return CType(Getter("BillSubCustomerId"), Integer)
      End Get
    End Property
#End Region

#Region "Property BillSearchName"
    Public Overridable ReadOnly Property BillSearchName() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BillSearchName
      Get
        Return CType(Getter("BillSearchName"), String)
      End Get
    End Property
#End Region

#Region "Property BillLabelName"
    Public Overridable ReadOnly Property BillLabelName() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BillLabelName
      Get
        Return CType(Getter("BillLabelName"), String)
      End Get
    End Property
#End Region

#Region "Property ShipMasterCustomerId"
    Public Overridable ReadOnly Property ShipMasterCustomerId() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ShipMasterCustomerId
      Get
        Return CType(Getter("ShipMasterCustomerId"), String)
      End Get
    End Property
#End Region

#Region "Property ShipSubCustomerId"
    Public Overridable ReadOnly Property ShipSubCustomerId() As Integer Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ShipSubCustomerId
      Get
        Return CType(Getter("ShipSubCustomerId"), Integer)
      End Get
    End Property
#End Region

#Region "Property ShipSearchName"
    Public Overridable ReadOnly Property ShipSearchName() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ShipSearchName
      Get
        Return CType(Getter("ShipSearchName"), String)
      End Get
    End Property
#End Region

#Region "Property ShipLabelName"
    Public Overridable ReadOnly Property ShipLabelName() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ShipLabelName
      Get
        Return CType(Getter("ShipLabelName"), String)
      End Get
    End Property
#End Region

#Region "Property CurrencyCode"
    Public Overridable ReadOnly Property CurrencyCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderBalanceView.CurrencyCode
      Get
        Return CType(Getter("CurrencyCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    Public ReadOnly Property CurrencyCodeString() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.CurrencyCodeString
      Get
        Return CType(Getter("CurrencyCode", True), String)
      End Get
    End Property
#End Region

#Region "Property PricingCurrencyCode"
    Public Overridable ReadOnly Property PricingCurrencyCode() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.PricingCurrencyCode
      Get
        ' Unlike CurrencyCode, this currency field is read as a plain String and has no ICode form
        ' or String companion.
        Return CType(Getter("PricingCurrencyCode"), String)
      End Get
    End Property
#End Region

#Region "Property ExchangeRate"
    Public Overridable ReadOnly Property ExchangeRate() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ExchangeRate
      Get
        ' The rate is returned as stored; nothing in this class converts amounts between
        ' currencies.
        Return CType(Getter("ExchangeRate"), Decimal)
      End Get
    End Property
#End Region

#Region "Property ExchangeRateDate"
    Public Overridable ReadOnly Property ExchangeRateDate() As Date Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ExchangeRateDate
      Get
        Return CType(Getter("ExchangeRateDate"), Date)
      End Get
    End Property
#End Region

#Region "Property AllowPaymentFlag"
    Public Overridable ReadOnly Property AllowPaymentFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderBalanceView.AllowPaymentFlag
      Get
        ' CType to Boolean unboxes a stored Boolean directly; a Nothing result becomes False, so
        ' an absent flag and a stored False look the same.
        Return CType(Getter("AllowPaymentFlag"), Boolean)
      End Get
    End Property
#End Region

#Region "Property AutoPayMethodCode"
    Public Overridable ReadOnly Property AutoPayMethodCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderBalanceView.AutoPayMethodCode
      Get
        Return CType(Getter("AutoPayMethodCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    Public ReadOnly Property AutoPayMethodCodeString() As String
      Get
        Return CType(Getter("AutoPayMethodCode", True), String)
      End Get
    End Property
#End Region

#Region "Property Address1"
    Public Overridable ReadOnly Property Address1() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.Address1
      Get
        Return CType(Getter("Address1"), String)
      End Get
    End Property
#End Region

#Region "Property Address2"
    Public Overridable ReadOnly Property Address2() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.Address2
      Get
        Return CType(Getter("Address2"), String)
      End Get
    End Property
#End Region

#Region "Property FirstName"
    Public Overridable ReadOnly Property FirstName() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.FirstName
      Get
        Return CType(Getter("FirstName"), String)
      End Get
    End Property
#End Region

#Region "Property LastName"
    Public Overridable ReadOnly Property LastName() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.LastName
      Get
        Return CType(Getter("LastName"), String)
      End Get
    End Property
#End Region

#Region "Property City"
    Public Overridable ReadOnly Property City() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.City
      Get
        Return CType(Getter("City"), String)
      End Get
    End Property
#End Region

#Region "Property State"
    Public Overridable ReadOnly Property State() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.State
      Get
        Return CType(Getter("State"), String)
      End Get
    End Property
#End Region

#Region "Property PostalCode"
    Public Overridable ReadOnly Property PostalCode() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.PostalCode
      Get
        Return CType(Getter("PostalCode"), String)
      End Get
    End Property
#End Region

#Region "Property PrimaryPhone"
    Public Overridable ReadOnly Property PrimaryPhone() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.PrimaryPhone
      Get
        Return CType(Getter("PrimaryPhone"), String)
      End Get
    End Property
#End Region

#Region "Property PrimaryFax"
    Public Overridable ReadOnly Property PrimaryFax() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.PrimaryFax
      Get
        Return CType(Getter("PrimaryFax"), String)
      End Get
    End Property
#End Region

#Region "Property PrimaryEmailAddress"
    Public Overridable ReadOnly Property PrimaryEmailAddress() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.PrimaryEmailAddress
      Get
        Return CType(Getter("PrimaryEmailAddress"), String)
      End Get
    End Property
#End Region

#Region "Property BaseBalanceAmount"
    Public Overridable ReadOnly Property BaseBalanceAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BaseBalanceAmount
      Get
        ' BaseBalanceAmount and BaseDeferredAmount are read-only, while ActualBalanceAmount and
        ' ActualDeferredAmount further down have setters, so only the Actual figures can be
        ' changed through this object.
        Return CType(Getter("BaseBalanceAmount"), Decimal)
      End Get
    End Property
#End Region

#Region "Property BaseDeferredAmount"
    Public Overridable ReadOnly Property BaseDeferredAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BaseDeferredAmount
      Get
        Return CType(Getter("BaseDeferredAmount"), Decimal)
      End Get
    End Property
#End Region

#Region "Property OrderTransactions"
    Public Overridable ReadOnly Property OrderTransactions() As CALNENIX.API.AccountingInfo.IARTransactions Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrderTransactions
      Get
        ' Returns whatever object is stored under this key, cast to IARTransactions; this class
        ' neither loads nor builds that collection.
        Return CType(Getter("OrderTransactions"), CALNENIX.API.AccountingInfo.IARTransactions)
      End Get
    End Property
#End Region

#Region "Property OrderDate"
    Public Overridable ReadOnly Property OrderDate() As Date Implements CALNENIX.API.OrderInfo.IOrderBalanceView.OrderDate
      Get
        Return CType(Getter("OrderDate"), Date)
      End Get
    End Property
#End Region

#Region "Property ActualBalanceAmount"
    ''' <summary>
    ''' One of five properties with a setter, with ActualDeferredAmount, BaseTotalAmount, Writeoff
    ''' and TaxRatio. Getter and Setter share the key string, so renaming one means renaming the
    ''' other.
    ''' </summary>
    Public Overridable Property ActualBalanceAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ActualBalanceAmount
      Get
        Return CType(Getter("ActualBalanceAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        ' Value is boxed as Decimal before Setter receives it. No range or sign check happens
        ' here, so negative or zero amounts pass straight through.
        Setter("ActualBalanceAmount", Value)
      End Set
    End Property
#End Region

#Region "Property ActualDeferredAmount"
    Public Overridable Property ActualDeferredAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.ActualDeferredAmount
      Get
        Return CType(Getter("ActualDeferredAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        ' Writes under the same key the getter reads, with no check on the value, just as
        ' ActualBalanceAmount does.
        Setter("ActualDeferredAmount", Value)
      End Set
    End Property
#End Region

#Region "Property LineTypeCode"
    Public Overridable ReadOnly Property LineTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.OrderInfo.IOrderBalanceView.LineTypeCode
      Get
        Return CType(Getter("LineTypeCode"), CALNENIX.API.Core.ICode)
      End Get
    End Property

    Public ReadOnly Property LineTypeCodeString() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.LineTypeCodeString
      Get
        Return CType(Getter("LineTypeCode", True), String)
      End Get
    End Property
#End Region

#Region "Property InvoicePostedFlag"
    Public Overridable ReadOnly Property InvoicePostedFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderBalanceView.InvoicePostedFlag
      Get
        Return CType(Getter("InvoicePostedFlag"), Boolean)
      End Get
    End Property
#End Region

#Region "Property BaseTotalAmount"
    Public Overridable Property BaseTotalAmount() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.BaseTotalAmount
      Get
        Return CType(Getter("BaseTotalAmount"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        ' BaseTotalAmount can be set even though the other Base amounts are read-only.
        Setter("BaseTotalAmount", Value)
      End Set
    End Property
#End Region

#Region "Property Writeoff"
    Public Overridable Property Writeoff() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.Writeoff
      Get
        Return CType(Getter("Writeoff"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        ' The amount is written as given; this class does not subtract it from or add it to any
        ' balance property.
        Setter("Writeoff", Value)
      End Set
    End Property
#End Region

#Region "Property CCBillingDescription"
    Public Overridable ReadOnly Property CCBillingDescription() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.CCBillingDescription
      Get
        Return CType(Getter("CCBillingDescription"), String)
      End Get
    End Property
#End Region

#Region "Property CCPhoneBillingDescription"
    Public Overridable ReadOnly Property CCPhoneBillingDescription() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.CCPhoneBillingDescription
      Get
        Return CType(Getter("CCPhoneBillingDescription"), String)
      End Get
    End Property
#End Region

#Region "Property CCURLBillingDescription"
    Public Overridable ReadOnly Property CCURLBillingDescription() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.CCURLBillingDescription
      Get
        Return CType(Getter("CCURLBillingDescription"), String)
      End Get
    End Property
#End Region

#Region "Property CCCityBillingDescription"
    Public Overridable ReadOnly Property CCCityBillingDescription() As String Implements CALNENIX.API.OrderInfo.IOrderBalanceView.CCCityBillingDescription
      Get
        Return CType(Getter("CCCityBillingDescription"), String)
      End Get
    End Property
#End Region

#Region "Property TaxRatio"
    Public Overridable Property TaxRatio() As Decimal Implements CALNENIX.API.OrderInfo.IOrderBalanceView.TaxRatio
      Get
        Return CType(Getter("TaxRatio"), Decimal)
      End Get
      Set(ByVal Value As Decimal)
        ' The ratio is stored exactly as given; nothing here applies it to the amount fields.
        Setter("TaxRatio", Value)
      End Set
    End Property
#End Region

#Region "Property RenewableFlag"
    Public Overridable ReadOnly Property RenewableFlag() As Boolean Implements CALNENIX.API.OrderInfo.IOrderBalanceView.RenewableFlag
      Get
        Return CType(Getter("RenewableFlag"), Boolean)
      End Get
    End Property
#End Region

#Region "PropertyDescriptors"
    ''' <summary>
    ''' Shared, so callers can get descriptors without an instance. It asks App.TypeCache for
    ''' properties of the type mapped to IOrderBalanceView, passing a single BindableAttribute(True)
    ''' as the filter, then orders the result by SortList.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' attributes(0) declares one slot at index 0, because Visual Basic array bounds give the
      ' upper index, not the length.
      Dim attributes(0) As System.Attribute
      ' SortList(55) therefore holds 56 names, indices 0 to 55. Adding a name means raising this
      ' bound as well, or the new assignment throws IndexOutOfRangeException.
      Dim SortList(55) As String

      ' Entries must match property names exactly, because Sort orders descriptors by name; a
      ' misspelled entry matches no descriptor.
      SortList(0) = "OrderNumber"
      SortList(1) = "OrderLineNumber"
      SortList(2) = "ProductId"
      SortList(3) = "OrganizationId"
      SortList(4) = "OrganizationUnitId"
      SortList(5) = "ParentProduct"
      SortList(6) = "ProductCode"
      SortList(7) = "Subsystem"
      SortList(8) = "InvoiceNumber"
      SortList(9) = "InvoiceDate"
      SortList(10) = "DueDate"
      SortList(11) = "NoOfDays"
      SortList(12) = "PayPriority"
      SortList(13) = "LineStatusCode"
      SortList(14) = "FulfillStatusCode"
      SortList(15) = "OrderQuantity"
      SortList(16) = "Description"
      SortList(17) = "BillMasterCustomerId"
      SortList(18) = "BillSubCustomerId"
      SortList(19) = "BillSearchName"
      SortList(20) = "BillLabelName"
      SortList(21) = "ShipMasterCustomerId"
      SortList(22) = "ShipSubCustomerId"
      SortList(23) = "ShipSearchName"
      SortList(24) = "ShipLabelName"
      SortList(25) = "CurrencyCode"
      SortList(26) = "PricingCurrencyCode"
      SortList(27) = "ExchangeRate"
      SortList(28) = "ExchangeRateDate"
      SortList(29) = "AllowPaymentFlag"
      ' Only the ICode property is listed here; AutoPayMethodCodeString and the other four String
      ' companions have no entry of their own.
      SortList(30) = "AutoPayMethodCode"
      SortList(31) = "Address1"
      SortList(32) = "Address2"
      SortList(33) = "FirstName"
      SortList(34) = "LastName"
      SortList(35) = "City"
      SortList(36) = "State"
      SortList(37) = "PostalCode"
      SortList(38) = "PrimaryPhone"
      SortList(39) = "PrimaryFax"
      SortList(40) = "PrimaryEmailAddress"
      SortList(41) = "BaseBalanceAmount"
      SortList(42) = "BaseDeferredAmount"
      ' OrderTransactions sits between BaseDeferredAmount and OrderDate in the class but has no
      ' entry. With PropertyDescriptorCollection.Sort, unlisted descriptors follow the listed ones
      ' alphabetically, so a returned AutoPayMethodCodeString would come after RenewableFlag.
      SortList(43) = "OrderDate"
      SortList(44) = "ActualBalanceAmount"
      SortList(45) = "ActualDeferredAmount"
      SortList(46) = "LineTypeCode"
      SortList(47) = "InvoicePostedFlag"
      SortList(48) = "BaseTotalAmount"
      SortList(49) = "Writeoff"
      SortList(50) = "CCBillingDescription"
      SortList(51) = "CCPhoneBillingDescription"
      SortList(52) = "CCURLBillingDescription"
      SortList(53) = "CCCityBillingDescription"
      SortList(54) = "TaxRatio"
      ' RenewableFlag is the last listed name, so it is the 56th descriptor when every listed
      ' property is returned.
      SortList(55) = "RenewableFlag"

      ' This is the only filter attribute passed; which descriptors it keeps is decided by
      ' App.TypeCache.GetProperties.
      attributes(0) = New System.ComponentModel.BindableAttribute(True)
      ' The type comes from App.GetAPITypeForInterface for IOrderBalanceView rather than from
      ' GetType(OrderBalanceView), so the descriptors describe whatever type that lookup returns.
      ' Sort returns a new collection in SortList order; for example, OrderNumber comes first and
      ' OrderLineNumber second.
      Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderBalanceView)), attributes).Sort( _
          SortList)
    End Function
#End Region

  End Class

End Namespace
