' Exposes one payment-schedule entry of an order as a business object whose values live in a data
' row held by the base class. Most properties read and write a column of the same name through the
' base Getter and Setter. Each code-typed column also has a String companion: it reads the column
' through the untyped Getter with True, and it sets the column by looking the text up in the
' current code object's List. IsAutoChange, CanEditSchedule and IsSchedulePaid are kept in fields
' rather than columns. PropertyDescriptors builds the bindable property set for the interface in a
' fixed order.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo

Namespace OrderInfo
<Serializable()>
<Description("Order Payment Schedule")>
Public Class OrderPaymentSchedule
  Inherits Core.BusinessObject
  Implements CALNENIX.API.OrderInfo.IOrderPaymentSchedule

  ''' <summary>
  ''' Assigning Nothing to a Boolean gives False, so all three flags start out False.
  ''' </summary>
  Friend _IsAutoChange As Boolean = Nothing
  ''' <summary>
  ''' CanEditSchedule and IsSchedulePaid expose no public setter, so only code in this assembly can
  ''' change them, through these Friend fields.
  ''' </summary>
  Friend _CanEditSchedule As Boolean = Nothing
  Friend _IsSchedulePaid As Boolean = Nothing

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Passing Nothing for the row gives an object attached to the container but with no row values
    ' supplied.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
    ' The given row supplies the values that Getter reads and Setter writes.
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  ' Used for Serializing
  Public Sub New(ByVal info As SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    ' The base class restores the object's state from the serialization stream.
    MyBase.New(info, context)
  End Sub

  Public Overrides ReadOnly Property ContainerType As Type
    Get
      ' Names OrderPaymentSchedules as the collection type that holds these objects.
      Return GetType(OrderPaymentSchedules)
    End Get
  End Property

  Public Overridable Property OrderNumber As String Implements IOrderPaymentSchedule.OrderNumber
    Get
      Return Getter(Of String)("OrderNumber")
    End Get
    Set(value As String)
      Setter("OrderNumber", value)
    End Set
  End Property

  Public Overridable Property OrderLineNumber As Integer Implements IOrderPaymentSchedule.OrderLineNumber
    Get
      Return Getter(Of Integer)("OrderLineNumber")
    End Get
    Set(value As Integer)
      Setter("OrderLineNumber", value)
    End Set
  End Property

  Public Overridable Property DueDate As Date Implements IOrderPaymentSchedule.DueDate
    Get
      Return Getter(Of Date)("DueDate")
    End Get
    Set(value As Date)
      Setter("DueDate", value)
    End Set
  End Property

  Public Overridable Property PercentageDue As Decimal Implements IOrderPaymentSchedule.PercentageDue
    Get
      Return Getter(Of Decimal)("PercentageDue")
    End Get
    Set(value As Decimal)
      Setter("PercentageDue", value)
    End Set
  End Property

  Public Overridable Property DueAmount As Decimal Implements IOrderPaymentSchedule.DueAmount
    Get
      Return Getter(Of Decimal)("DueAmount")
    End Get
    Set(value As Decimal)
      Setter("DueAmount", value)
    End Set
  End Property

  Public Overridable Property PaymentStatusCode As ICode Implements IOrderPaymentSchedule.PaymentStatusCode
    Get
      Return Getter(Of ICode)("PaymentStatusCode")
    End Get
    Set(value As ICode)
      Setter("PaymentStatusCode", value)
    End Set
  End Property
  ''' <summary>
  ''' This property shares the PaymentStatusCode column with the property above, giving a text view
  ''' of the same value.
  ''' </summary>
  Public Property PaymentStatusCodeString As String Implements IOrderPaymentSchedule.PaymentStatusCodeString
    Get
      ' Uses the untyped Getter overload with True and casts the result, instead of reading an
      ' ICode.
      Return CType(Getter("PaymentStatusCode", True), String)
    End Get
    Set(value As String)
      ' The lookup runs through the List of the code object already in the property, so
      ' PaymentStatusCode must hold a code object before a string is assigned.
      Me.PaymentStatusCode = Me.PaymentStatusCode.List(value).ToCodeObject
    End Set
  End Property
  ''' <summary>
  ''' The audit properties AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter
  ''' and only return what the row holds.
  ''' </summary>
  Public Overridable ReadOnly Property AddedBy As String Implements IOrderPaymentSchedule.AddedBy
    Get
      Return Getter(Of String)("AddedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property AddedOn As Date Implements IOrderPaymentSchedule.AddedOn
    Get
      Return Getter(Of Date)("AddedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedBy As String Implements IOrderPaymentSchedule.ChangedBy
    Get
      Return Getter(Of String)("ChangedBy")
    End Get
  End Property

  Public Overridable ReadOnly Property ChangedOn As Date Implements IOrderPaymentSchedule.ChangedOn
    Get
      Return Getter(Of Date)("ChangedOn")
    End Get
  End Property

  Public Overridable ReadOnly Property ConcurrencyId As Long Implements IOrderPaymentSchedule.ConcurrencyId
    Get
      Return Getter(Of Long)("ConcurrencyId")
    End Get
  End Property

  Public Overridable Property ActualDueAmount As Decimal Implements IOrderPaymentSchedule.ActualDueAmount
    Get
      Return Getter(Of Decimal)("ActualDueAmount")
    End Get
    Set(value As Decimal)
      Setter("ActualDueAmount", value)
    End Set
  End Property

  Public Overridable Property CurrencyCode As ICode Implements IOrderPaymentSchedule.CurrencyCode
    Get
      Return Getter(Of ICode)("CurrencyCode")
    End Get
    Set(value As ICode)
      Setter("CurrencyCode", value)
    End Set
  End Property
  Public Property CurrencyCodeString As String Implements IOrderPaymentSchedule.CurrencyCodeString
    Get
      Return CType(Getter("CurrencyCode", True), String)
    End Get
    Set(value As String)
      ' As with PaymentStatusCodeString, CurrencyCode must already hold a code object for this
      ' lookup to run.
      Me.CurrencyCode = Me.CurrencyCode.List(value).ToCodeObject
    End Set
  End Property
  ''' <summary>
  ''' Backed by a field, not a column, so a value set here never goes through Setter.
  ''' </summary>
  Public Overridable Property IsAutoChange As Boolean Implements IOrderPaymentSchedule.IsAutoChange
    Get
      Return _IsAutoChange
    End Get
    Set(value As Boolean)
      _IsAutoChange = value
    End Set
  End Property

  ''' <summary>
  ''' Read-only, so this class never writes ProcessDate.
  ''' </summary>
  Public Overridable ReadOnly Property ProcessDate As Date Implements IOrderPaymentSchedule.ProcessDate
    Get
      Return Getter(Of Date)("ProcessDate")
    End Get
  End Property

  Public Overridable Property ProcessMethodCode As ICode Implements IOrderPaymentSchedule.ProcessMethodCode
    Get
      Return Getter(Of ICode)("ProcessMethodCode")
    End Get
    Set(value As ICode)
      Setter("ProcessMethodCode", value)
    End Set
  End Property
  Public Property ProcessMethodCodeString As String Implements IOrderPaymentSchedule.ProcessMethodCodeString
    Get
      Return CType(Getter("ProcessMethodCode", True), String)
    End Get
    Set(value As String)
      ' As with the other String companions, ProcessMethodCode must already hold a code object for
      ' this lookup to run.
      Me.ProcessMethodCode = Me.ProcessMethodCode.List(value).ToCodeObject
    End Set
  End Property
  Public Overridable Property OrderPaymentScheduleNumber As Long Implements IOrderPaymentSchedule.OrderPaymentScheduleNumber
    Get
      Return Getter(Of Long)("OrderPaymentScheduleNumber")
    End Get
    Set(value As Long)
      Setter("OrderPaymentScheduleNumber", value)
    End Set
  End Property

  Public Overridable Property OrderPaymentScheduleSequence As Integer Implements IOrderPaymentSchedule.OrderPaymentScheduleSequence
    Get
      Return Getter(Of Integer)("OrderPaymentScheduleSequence")
    End Get
    Set(value As Integer)
      Setter("OrderPaymentScheduleSequence", value)
    End Set
  End Property

  Public Overridable Property RejectedPaymentFlag As Boolean Implements IOrderPaymentSchedule.RejectedPaymentFlag
    Get
      Return Getter(Of Boolean)("RejectedPaymentFlag")
    End Get
    Set(value As Boolean)
      Setter("RejectedPaymentFlag", value)
    End Set
  End Property

  Public Overridable Property NoticeInvoiceDate As Date Implements IOrderPaymentSchedule.NoticeInvoiceDate
    Get
      Return Getter(Of Date)("NoticeInvoiceDate")
    End Get
    Set(value As Date)
      Setter("NoticeInvoiceDate", value)
    End Set
  End Property

  ''' <summary>
  ''' Returns the Friend field as it stands; this class has no logic that sets it.
  ''' </summary>
  Public Overridable ReadOnly Property CanEditSchedule As Boolean Implements IOrderPaymentSchedule.CanEditSchedule
    Get
      Return _CanEditSchedule
    End Get
  End Property

  Public Overridable ReadOnly Property IsSchedulePaid As Boolean Implements IOrderPaymentSchedule.IsSchedulePaid
    Get
      Return _IsSchedulePaid
    End Get
  End Property

  Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    ' The order of this array sets the order of the returned descriptors. The String companions
    ' and the three field-backed flags are not named here, so Sort places any of them that are
    ' returned after these names, in alphabetical order.
    Dim propertynames() As String = {
"OrderNumber",
"OrderLineNumber",
"DueDate",
"PercentageDue",
"DueAmount",
"PaymentStatusCode",
"AddedBy",
"AddedOn",
"ChangedBy",
"ChangedOn",
"ConcurrencyId",
"ActualDueAmount",
"CurrencyCode",
"ProcessDate",
"ProcessMethodCode",
"OrderPaymentScheduleNumber",
"OrderPaymentScheduleSequence",
"RejectedPaymentFlag",
"NoticeInvoiceDate"}

    ' This single-element array acts as a filter, so that only properties marked Bindable(True)
    ' are requested.
    Dim attributes(0) As System.Attribute
    attributes(0) = New ComponentModel.BindableAttribute(True)

    ' The interface is first mapped to its API type, and the properties are then read from the
    ' type cache through the attribute filter.
    Dim descriptions = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.OrderInfo.IOrderPaymentSchedule)), attributes)
    Return descriptions.Sort(propertynames)
  End Function

End Class
End Namespace
