' Exposes one row of fund-raising walker transaction data as a business object, mostly read-only,
' with typed properties. Nearly every property reads a named value through the base class Getter
' and converts it with the matching VB conversion; the few writable ones go through Setter. Each
' code-typed property (RecordType, TransactionType, RevenueType) has a String twin that reads
' through the two-argument Getter and writes by looking the text up in the current code's list.
' RemainingAmount is kept in a field on the instance rather than in the row. PropertyDescriptors
' returns the bindable properties of the mapped API type in a fixed display order.
Imports System.Reflection

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.OrderInfo

Namespace FundRaisingInfo

<Serializable()> _
<System.ComponentModel.Description("Fund Raising Walker Transactions View")> _
Public Class FundRaisingWalkerTransactionsView
  Inherits BusinessObject
  Implements IFundRaisingWalkerTransactionsView

  ''' <summary>
  ''' Backing store for RemainingAmount; it is never passed through Getter or Setter, so it lives
  ''' only on this instance. Friend access lets code in the same assembly assign it directly,
  ''' bypassing the property.
  ''' </summary>
  Friend _RemainingAmount As Decimal


#Region "Class Constructors"

  ''' <summary>
  ''' Leaves the base object without a container, row or schema, so members that rely on Getter have
  ''' nothing to read from.
  ''' </summary>
  Public Sub New()
    'do not use Sub New() - use appropriate factory method
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection)
    ' Nothing is passed as the row, so this instance starts with no row data from the container.
    MyBase.New(Container, Nothing)
  End Sub

  Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
    MyBase.New(Container, Row)
  End Sub

  Public Sub New(ByVal Schema As ISchema)
    MyBase.New(Schema)
  End Sub

  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub


#End Region

#Region "Class Custom Properties"

  ''' <summary>
  ''' Returns the container type for FundRaisingWalkerTransactionsView.
  ''' </summary>
  Public Overrides ReadOnly Property ContainerType() As Type
    Get
      ' Names the list type this item belongs in, so the framework can pair the item with its
      ' collection.
      Return GetType(FundRaisingWalkerTransactionsViewList)
    End Get
  End Property

#End Region

#Region "Class Properties"

  Public Overridable ReadOnly Property RegistrantId() As Int64 Implements IFundRaisingWalkerTransactionsView.RegistrantId
    Get
      ' Each read-only value property follows this pattern: fetch by property name, then convert.
      ' A value that cannot be converted to the target type makes the conversion throw instead of
      ' returning a default.
      Return CLng(Getter("RegistrantId"))
    End Get
  End Property

  Public Overridable ReadOnly Property OrderDate() As DateTime Implements IFundRaisingWalkerTransactionsView.OrderDate
    Get
      Return CDate(Getter("OrderDate"))
    End Get
  End Property

  Public Overridable ReadOnly Property OrderNumber() As String Implements IFundRaisingWalkerTransactionsView.OrderNumber
    Get
      Return CStr(Getter("OrderNumber"))
    End Get
  End Property

  Public Overridable ReadOnly Property OrderLineNumber() As Integer Implements IFundRaisingWalkerTransactionsView.OrderLineNumber
    Get
      Return CInt(Getter("OrderLineNumber"))
    End Get
  End Property

  Public Overridable ReadOnly Property AmountPledged() As Decimal Implements IFundRaisingWalkerTransactionsView.AmountPledged
    Get
      Return CDec(Getter("AmountPledged"))
    End Get
  End Property

  Public Overridable Property RecordType() As ICode Implements IFundRaisingWalkerTransactionsView.RecordType
    Get
      ' Code-typed properties return an ICode object; the String twin below exposes the same value
      ' as text.
      Return CType(Getter("RecordType"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("RecordType", Value)
    End Set
  End Property

  Public Property RecordTypeString() As String Implements IFundRaisingWalkerTransactionsView.RecordTypeString
    Get
      ' Reads the same RecordType entry through the two-argument Getter overload and returns it as
      ' a String, so bindings and text callers do not need to handle ICode.
      Return CStr(Getter("RecordType", True))
    End Get
    Set(ByVal Value As String)
      ' The lookup uses the List of the current RecordType, so a RecordType must already be
      ' present before the text setter runs. The matching entry is turned into a code object and
      ' assigned through the ICode setter. TransactionTypeString and RevenueTypeString work the
      ' same way.
      RecordType = RecordType.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable ReadOnly Property AmountReceived() As Decimal Implements IFundRaisingWalkerTransactionsView.AmountReceived
    Get
      Return CDec(Getter("AmountReceived"))
    End Get
  End Property

  Public Overridable ReadOnly Property DonerName() As String Implements IFundRaisingWalkerTransactionsView.DonerName
    Get
      Return CStr(Getter("DonerName"))
    End Get
  End Property

  Public Overridable Property OrderMethodCode() As String Implements IFundRaisingWalkerTransactionsView.OrderMethodCode
    Get
      Return CStr(Getter("OrderMethodCode"))
    End Get
    Set(ByVal Value As String)
      Setter("OrderMethodCode", Value)
    End Set
  End Property

  Public Overridable ReadOnly Property FundRaisingEventDetailId() As Int64 Implements IFundRaisingWalkerTransactionsView.FundRaisingEventDetailId
    Get
      Return CLng(Getter("FundRaisingEventDetailId"))
    End Get
  End Property

  Public Overridable ReadOnly Property CompanyMasterId() As String Implements IFundRaisingWalkerTransactionsView.CompanyMasterId
    Get
      Return CStr(Getter("CompanyMasterId"))
    End Get
  End Property

  Public Overridable ReadOnly Property CompanySubId() As Integer Implements IFundRaisingWalkerTransactionsView.CompanySubId
    Get
      Return CInt(Getter("CompanySubId"))
    End Get
  End Property

  Public Overridable Property RemainingAmount() As Decimal Implements IFundRaisingWalkerTransactionsView.RemainingAmount
    Get
      ' Returns whatever was last assigned; it starts at 0 because the field is never set in the
      ' constructors.
      Return _RemainingAmount
    End Get
    Set(ByVal Value As Decimal)
      _RemainingAmount = Value
    End Set
  End Property

  Public Overridable ReadOnly Property EventTeams() As IFundRaisingEventTeamLinks Implements IFundRaisingWalkerTransactionsView.EventTeams
    Get
      ' Related collections and objects are fetched by name through Getter and cast to their
      ' interfaces; the cast fails if Getter returns another type.
      Return CType(Getter("EventTeams"), IFundRaisingEventTeamLinks)
    End Get
  End Property

  Public Overridable ReadOnly Property EventIndividualWalkers() As IFundRaisingEventRegistrantsViewList Implements IFundRaisingWalkerTransactionsView.EventIndividualWalkers
    Get
      Return CType(Getter("EventIndividualWalkers"), IFundRaisingEventRegistrantsViewList)
    End Get
  End Property

  Public Overridable Property TransactionType() As ICode Implements IFundRaisingWalkerTransactionsView.TransactionType
    Get
      Return CType(Getter("TransactionType"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("TransactionType", Value)
    End Set
  End Property

  Public Property TransactionTypeString() As String Implements IFundRaisingWalkerTransactionsView.TransactionTypeString
    Get
      Return CStr(Getter("TransactionType", True))
    End Get
    Set(ByVal Value As String)
      TransactionType = TransactionType.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable Property RevenueType() As ICode Implements IFundRaisingWalkerTransactionsView.RevenueType
    Get
      Return CType(Getter("RevenueType"), ICode)
    End Get
    Set(ByVal Value As ICode)
      Setter("RevenueType", Value)
    End Set
  End Property

  Public Property RevenueTypeString() As String Implements IFundRaisingWalkerTransactionsView.RevenueTypeString
    Get
      Return CStr(Getter("RevenueType", True))
    End Get
    Set(ByVal Value As String)
      RevenueType = RevenueType.List(Value).ToCodeObject()
    End Set
  End Property

  Public Overridable ReadOnly Property EventDetail() As IFundRaisingEventDetail Implements IFundRaisingWalkerTransactionsView.EventDetail
    Get
      Return CType(Getter("EventDetail"), IFundRaisingEventDetail)
    End Get
  End Property

  Public Overridable Property Comments() As String Implements IFundRaisingWalkerTransactionsView.Comments
    Get
      Return CStr(Getter("Comments"))
    End Get
    Set(ByVal Value As String)
      Setter("Comments", Value)
    End Set
  End Property

  Public Overridable ReadOnly Property WalkerOrderDetail() As IOrderDetail Implements IFundRaisingWalkerTransactionsView.WalkerOrderDetail
    Get
      Return CType(Getter("WalkerOrderDetail"), IOrderDetail)
    End Get
  End Property

#End Region

#Region "Shared Property Descriptor Methods"
  ''' <summary>
  ''' Returns the schema describing properties and methods for the object.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim descriptors As System.ComponentModel.PropertyDescriptorCollection
    Dim attributes(0) As Attribute
    ' An upper bound of 14 gives 15 slots, one per name below. RemainingAmount, the String twins
    ' and the related-object properties are left out, so only the order of these 15 is fixed.
    Dim property_order(14) As String

    property_order(0) = "RegistrantId"
    property_order(1) = "OrderDate"
    property_order(2) = "OrderNumber"
    property_order(3) = "OrderLineNumber"
    property_order(4) = "AmountPledged"
    property_order(5) = "RecordType"
    property_order(6) = "AmountReceived"
    property_order(7) = "DonerName"
    property_order(8) = "OrderMethodCode"
    property_order(9) = "FundRaisingEventDetailId"
    property_order(10) = "CompanyMasterId"
    property_order(11) = "CompanySubId"
    property_order(12) = "TransactionType"
    property_order(13) = "RevenueType"
    property_order(14) = "Comments"

    ' A single-element filter array: only properties marked Bindable(True) are asked for.
    attributes(0) = New System.ComponentModel.BindableAttribute(True)

    ' Descriptors come from the type the application maps to IFundRaisingWalkerTransactionsView,
    ' which need not be this class, so a mapped subclass's bindable properties are the ones
    ' described.
    descriptors = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingWalkerTransactionsView)), attributes)
    ' Sort places the listed names first in array order, then the remaining descriptors follow in
    ' the collection's default sort.
    Return descriptors.Sort(property_order)

  End Function
#End Region

End Class

End Namespace
