' Represents one subscription issue fulfillment record as a business object. Most properties read
' and write named values through the base class Getter and Setter, so the values live in
' BusinessObject under keys that match the property names. Only the order-entry order number and
' the line-cancelled flag are kept in this class's own fields. Each code-valued property has a
' String companion that reads the code as text and, on write, resolves the text through the
' current code's List. PropertyDescriptors gives data binding the bindable properties in a fixed
' order, and ContainerType names the collection class that holds these objects.
Option Strict On
Imports CALNENIX.API.Core

Namespace SubscriptionInfo
  ''' <summary>
  ''' Serializable works together with the SerializationInfo constructor below, which hands the
  ''' stored state to the base class to rebuild the object.
  ''' </summary>
  <Serializable(), System.ComponentModel.Description("Subscription Issue Fulfillment")> _
Public Class SubscriptionIssueFulfillment
  Inherits CALNENIX.API.Core.BusinessObject
  Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment


  ' Field declarations
  Friend _OrderNoFromOrderEntry As String
  ''' <summary>
  ''' No constructor sets this flag, so it starts False and changes only through assignment by code
  ''' in the same assembly, because the field is Friend and the public property has no setter.
  ''' </summary>
  Friend _IsLineCancelled As Boolean

  Public Sub New()

    MyBase.New()

    ' The order-entry order number is kept outside the Getter/Setter store, so each constructor
    ' starts it at an empty string rather than Nothing.
    _OrderNoFromOrderEntry = String.Empty

  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)

    ' With no DataRow, Nothing is passed as the row, so the object starts unbound to any data.
    MyBase.New(Container, Nothing)

    _OrderNoFromOrderEntry = String.Empty

  End Sub

  Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)

    ' The row supplies the values that the Getter-based properties return. The order-entry field
    ' is still reset to empty here because it is not read from the row.
    MyBase.New(Container, Row)

    _OrderNoFromOrderEntry = String.Empty

  End Sub

  Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)

    MyBase.New(Schema)

    _OrderNoFromOrderEntry = String.Empty

  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

    ' The base class restores its own state from the serialization info. This line runs after that
    ' and empties the order-entry number, so a deserialized object comes back with an empty one.
    MyBase.New(info, context)

    _OrderNoFromOrderEntry = String.Empty

  End Sub


  ''' <summary>
  ''' Tells the base class which collection type holds instances of this class.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As System.Type
    Get
      Return GetType(SubscriptionIssueFulfillments)
    End Get
  End Property


  ' Base Property Getters/Setters
  Public Overridable Property SubIssueFulfillmentId() As Long
    Get
      ' CType turns a Nothing result into 0. A stored value that cannot convert to Long raises
      ' InvalidCastException.
      Return CType(Getter("SubIssueFulfillmentId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("SubIssueFulfillmentId", Value)
    End Set
  End Property

  Public Overridable Property ProductId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.ProductId
    Get
      Return CType(Getter("ProductId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("ProductId", Value)
    End Set
  End Property

  Public Overridable Property IssueSeq() As Long
    Get
      Return CType(Getter("IssueSeq"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("IssueSeq", Value)
    End Set
  End Property

  Public Overridable Property SupplementSeq() As Long
    Get
      Return CType(Getter("SupplementSeq"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("SupplementSeq", Value)
    End Set
  End Property

  Public Overridable Property OrganizationId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.OrganizationId
    Get
      Return CType(Getter("OrganizationId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationId", Value)
    End Set
  End Property

  Public Overridable Property OrganizationUnitId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.OrganizationUnitId
    Get
      Return CType(Getter("OrganizationUnitId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("OrganizationUnitId", Value)
    End Set
  End Property

  Public Overridable Property ParentProduct() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.ParentProduct
    Get
      Return CType(Getter("ParentProduct"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ParentProduct", Value)
    End Set
  End Property

  Public Overridable Property ProductCode() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.ProductCode
    Get
      Return CType(Getter("ProductCode"), String)
    End Get
    Set(ByVal Value As String)
      Setter("ProductCode", Value)
    End Set
  End Property

  Public Overridable Property MasterCustomerId() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.MasterCustomerId
    Get
      Return CType(Getter("MasterCustomerId"), String)
    End Get
    Set(ByVal Value As String)
      Setter("MasterCustomerId", Value)
    End Set
  End Property

  Public Overridable Property SubCustomerId() As Integer Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.SubCustomerId
    Get
      ' SubCustomerId is Integer, while the other numeric ids are Long, so a stored value above
      ' Integer.MaxValue fails this conversion.
      Return CType(Getter("SubCustomerId"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("SubCustomerId", Value)
    End Set
  End Property

  Public Overridable Property CustomerAddressId() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.CustomerAddressId
    Get
      Return CType(Getter("CustomerAddressId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("CustomerAddressId", Value)
    End Set
  End Property

  Public Overridable Property AddressTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.AddressTypeCode
    Get
      ' The getter returns the ICode object itself. The String companion below exposes the same
      ' stored value as text.
      Return CType(Getter("AddressTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("AddressTypeCode", Value)
    End Set
  End Property
  Public Property AddressTypeCodeString() As String
    Get
      ' The second argument True asks Getter for the text form of the same "AddressTypeCode" entry
      ' instead of the code object.
      Return CType(Getter("AddressTypeCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The string is resolved by looking it up in the List of the code object currently held,
      ' then converted with ToCodeObject. That means AddressTypeCode must already hold a code
      ' object before this setter runs. The result is assigned through the ICode property, so it
      ' is stored by the same Setter call as a direct assignment.
      AddressTypeCode = CType(AddressTypeCode.List(Value).ToCodeObject(), Core.ICode)
    End Set
  End Property

  Public Overridable Property Subsystem() As String
    Get
      Return CType(Getter("Subsystem"), String)
    End Get
    Set(ByVal Value As String)
      Setter("Subsystem", Value)
    End Set
  End Property

  Public Overridable Property OrderNumber() As String
    Get
      Return CType(Getter("OrderNumber"), String)
    End Get
    Set(ByVal Value As String)
      Setter("OrderNumber", Value)
    End Set
  End Property

  Public Overridable Property OrderLineNumber() As Integer
    Get
      Return CType(Getter("OrderLineNumber"), Integer)
    End Get
    Set(ByVal Value As Integer)
      Setter("OrderLineNumber", Value)
    End Set
  End Property

  Public Overridable Property SubRateStructure() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.SubRateStructure
    Get
      Return CType(Getter("SubRateStructure"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("SubRateStructure", Value)
    End Set
  End Property
  ''' <summary>
  ''' Unlike AddressTypeCodeString, this companion is also part of the ISubscriptionIssueFulfillment
  ''' interface.
  ''' </summary>
  Public Property SubRateStructureString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.SubRateStructureString
    Get
      Return CType(Getter("SubRateStructure", True), String)
    End Get
    Set(ByVal Value As String)
      ' This uses the same lookup pattern as AddressTypeCodeString: the text is resolved through
      ' the current SubRateStructure's List, so that property must not be Nothing when this runs.
      SubRateStructure = CType(SubRateStructure.List(Value).ToCodeObject(), Core.ICode)
    End Set
  End Property

  Public Overridable Property SubRateCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.SubRateCode
    Get
      Return CType(Getter("SubRateCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("SubRateCode", Value)
    End Set
  End Property
  Public Property SubRateCodeString() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.SubRateCodeString
    Get
      Return CType(Getter("SubRateCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The text is resolved against the List of the SubRateCode object currently held, then
      ' stored through the SubRateCode setter.
      SubRateCode = CType(SubRateCode.List(Value).ToCodeObject(), Core.ICode)
    End Set
  End Property

  Public Overridable Property FulfilledQuantity() As Long Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.FulfilledQuantity
    Get
      Return CType(Getter("FulfilledQuantity"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("FulfilledQuantity", Value)
    End Set
  End Property

  Public Overridable Property FulfillDate() As Date
    Get
      ' If the stored value is Nothing, CType returns Date's default value (midnight, January 1 of
      ' year 1) rather than raising an error.
      Return CType(Getter("FulfillDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Setter("FulfillDate", Value)
    End Set
  End Property

  Public Overridable Property IssueFulfillTypeCode() As CALNENIX.API.Core.ICode
    Get
      Return CType(Getter("IssueFulfillTypeCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("IssueFulfillTypeCode", Value)
    End Set
  End Property
  Public Property IssueFulfillTypeCodeString() As String
    Get
      Return CType(Getter("IssueFulfillTypeCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The current IssueFulfillTypeCode must be set, because its List resolves the text into a
      ' code object.
      IssueFulfillTypeCode = CType(IssueFulfillTypeCode.List(Value).ToCodeObject(), Core.ICode)
    End Set
  End Property

  Public Overridable Property RevenueRecogTransaction() As Long
    Get
      Return CType(Getter("RevenueRecogTransaction"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("RevenueRecogTransaction", Value)
    End Set
  End Property

  Public Overridable Property RevenueAmount() As Decimal
    Get
      ' Decimal keeps the revenue amount exact, with no binary floating-point rounding.
      Return CType(Getter("RevenueAmount"), Decimal)
    End Get
    Set(ByVal Value As Decimal)
      Setter("RevenueAmount", Value)
    End Set
  End Property

  Public Overridable Property ReportingJobId() As Long
    Get
      Return CType(Getter("ReportingJobId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("ReportingJobId", Value)
    End Set
  End Property

  ''' <summary>
  ''' Read-only: this class never writes AddedBy, so its value comes only from what the base object
  ''' already holds.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy() As String
    Get
      Return CType(Getter("AddedBy"), String)
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn() As Date
    Get
      Return CType(Getter("AddedOn"), Date)
    End Get
  End Property

  ''' <summary>
  ''' Audit statistics come from the base store cast to ISubscriptionAuditStats, and this class
  ''' cannot replace them.
  ''' </summary>
  Public Overridable ReadOnly Property AuditStatistics() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats
    Get
      Return CType(Getter("AuditStatistics"), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditStats)
    End Get
  End Property

  Public Overridable Property IssueDate() As Date Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.IssueDate
    Get
      Return CType(Getter("IssueDate"), Date)
    End Get
    Set(ByVal Value As Date)
      Setter("IssueDate", Value)
    End Set
  End Property

  Public Overridable Property OrderAddressHistoryId() As Long
    Get
      Return CType(Getter("OrderAddressHistoryId"), Long)
    End Get
    Set(ByVal Value As Long)
      Setter("OrderAddressHistoryId", Value)
    End Set
  End Property

  Public Overridable ReadOnly Property IssueInfo() As CALNENIX.API.SubscriptionInfo.ISubscriptionIssue Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.IssueInfo
    Get
      ' The related issue object is fetched through the same Getter by name as the plain columns.
      ' It is exposed read-only as ISubscriptionIssue.
      Return CType(Getter("IssueInfo"), CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)
    End Get
  End Property

  Public Overridable ReadOnly Property AddressInfo() As CALNENIX.API.OrderInfo.IOrderAddressHistory
    Get
      Return CType(Getter("AddressInfo"), CALNENIX.API.OrderInfo.IOrderAddressHistory)
    End Get
  End Property

  Public Overridable ReadOnly Property OrderInfo() As CALNENIX.API.OrderInfo.IOrderDetail
    Get
      Return CType(Getter("OrderInfo"), CALNENIX.API.OrderInfo.IOrderDetail)
    End Get
  End Property

  ''' <summary>
  ''' Unlike the properties around it, this one bypasses Getter and Setter. It is also absent from
  ''' the PropertyDescriptors sort list.
  ''' </summary>
  Public Overridable Property OrderNoFromOrderEntry() As String Implements CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment.OrderNoFromOrderEntry
    Get
      Return _OrderNoFromOrderEntry
    End Get
    Set(ByVal Value As String)
      _OrderNoFromOrderEntry = Value
    End Set
  End Property

  Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Get
      Return CType(Getter("CustomerInfo"), CALNENIX.API.CustomerInfo.ICustomer)
    End Get
  End Property

  Public Overridable ReadOnly Property IsLineCancelled() As Boolean
    Get
      ' Reports the Friend field, which is False unless assembly code has set it.
      Return _IsLineCancelled
    End Get
  End Property

  Public Overridable Property PrintEditionFlag() As Boolean
    Get
      Return CType(Getter("PrintEditionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("PrintEditionFlag", Value)
    End Set
  End Property

  Public Overridable Property DigitalEditionFlag() As Boolean
    Get
      Return CType(Getter("DigitalEditionFlag"), Boolean)
    End Get
    Set(ByVal Value As Boolean)
      Setter("DigitalEditionFlag", Value)
    End Set
  End Property

  Public Overridable Property DigitalSubscriberEmailAddress() As String
    Get
      Return CType(Getter("DigitalSubscriberEmailAddress"), String)
    End Get
    Set(ByVal Value As String)
      Setter("DigitalSubscriberEmailAddress", Value)
    End Set
  End Property

  Public Overridable Property TransferPrintDigitalCode() As CALNENIX.API.Core.ICode
    Get
      Return CType(Getter("TransferPrintDigitalCode"), CALNENIX.API.Core.ICode)
    End Get
    Set(ByVal Value As CALNENIX.API.Core.ICode)
      Setter("TransferPrintDigitalCode", Value)
    End Set
  End Property
  Public Property TransferPrintDigitalCodeString() As String
    Get
      Return CType(Getter("TransferPrintDigitalCode", True), String)
    End Get
    Set(ByVal Value As String)
      ' The current TransferPrintDigitalCode must be set, because its List resolves the text
      ' before the code object is stored.
      TransferPrintDigitalCode = CType(TransferPrintDigitalCode.List(Value).ToCodeObject(), Core.ICode)
    End Set
  End Property

  ''' <summary>
  ''' Builds the descriptor set used for data binding: the bindable properties of the API type
  ''' registered for the interface, in the order given below.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

    ' Names listed here come first, in this order. PropertyDescriptorCollection.Sort places any
    ' other bindable properties after them in its default alphabetical order, and names with no
    ' matching property are skipped.
    Dim sortOrder As String() = { _
                "SubIssueFulfillmentId", _
                "ProductId", _
                "IssueSeq", _
                "SupplementSeq", _
                "OrganizationId", _
                "OrganizationUnitId", _
                "ParentProduct", _
                "ProductCode", _
                "MasterCustomerId", _
                "SubCustomerId", _
                "CustomerAddressId", _
                "AddressTypeCode", _
                "Subsystem", _
                "OrderNumber", _
                "OrderLineNumber", _
                "SubRateStructure", _
                "SubRateCode", _
                "FulfilledQuantity", _
                "FulfillDate", _
                "IssueFulfillTypeCode", _
                "RevenueRecogTransaction", _
                "RevenueAmount", _
                "ReportingJobId", _
                "AddedBy", _
                "AddedOn", _
                "IssueDate", _
                "OrderAddressHistoryId", _
                "PrintEditionFlag", _
                "DigitalEditionFlag", _
                "DigitalSubscriberEmailAddress", _
                "TransferPrintDigitalCode" _
            }

    ' The bound 0 makes a one-element array, so properties are filtered by a single attribute.
    Dim attributes(0) As System.Attribute
    ' The filter keeps only properties marked Bindable(True). Properties without that mark never
    ' appear in the returned collection, whether or not they are in sortOrder.
    attributes(0) = New System.ComponentModel.BindableAttribute(True)

    ' The properties are taken from whatever type App maps the interface to, through App's
    ' TypeCache, rather than from this class directly.
    Dim propertyDescriptorCollection As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssueFulfillment)), attributes)
    ' Sort returns a new ordered collection, and that is what the caller receives.
    Return propertyDescriptorCollection.Sort(sortOrder)

  End Function


End Class
End Namespace
