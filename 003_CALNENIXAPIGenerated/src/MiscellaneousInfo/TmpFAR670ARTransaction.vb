' Wraps one temporary AR transaction record as a business object whose typed properties read and
' write named columns through the base class's Getter and Setter. The constructors cover different
' ways to create it: bare, attached to a collection with or without an existing DataRow, built
' from a schema, or rebuilt from serialized data. ContainerType ties each instance to the
' TmpFAR670ARTransactions collection. The audit and concurrency columns are exposed read-only.
' PropertyDescriptors gives data binding a fixed, ordered list of the bindable properties.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.MiscellaneousInfo

Namespace MiscellaneousInfo
''' <summary>
''' This class is generated. Please do not change.
''' </summary>
<System.Serializable()>
<Description("Tmp FAR670 AR Transaction")>
Public Class TmpFAR670ARTransaction
Inherits BusinessObject
Implements ITmpFAR670ARTransaction

''' <summary>
''' Names the collection type that groups these objects. It must stay in step with the
''' TmpFAR670ARTransactions class if either is renamed.
''' </summary>
Public Overrides ReadOnly Property ContainerType As Type
Get
    Return GetType(TmpFAR670ARTransactions)
End Get
End Property


''' <summary>
''' Creates a detached object with no container or row. Any further setup is left to BusinessObject.
''' </summary>
Public Sub New()
    MyBase.New()
    
End Sub

''' <summary>
''' Passes Nothing as the row, so the object belongs to the container but is not bound to an
''' existing DataRow.
''' </summary>
Public Sub New(Container As IBusinessObjectCollection)
    MyBase.new(Container,Nothing)

End Sub

''' <summary>
''' Binds the object to an existing row, so every property below reads and writes that row's columns
''' by name.
''' </summary>
Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
    MyBase.New(Container,Row)

End Sub

''' <summary>
''' Builds the object from a schema instead of a container or row.
''' </summary>
Public Sub New(Schema as CALNENIX.API.Core.ISchema)
    MyBase.New(Schema)

End Sub

''' <summary>
''' Serialization constructor that goes with the Serializable attribute on the class. The base class
''' restores all state from info.
''' </summary>
Public Sub New(info As SerializationInfo, context As StreamingContext)
    MyBase.new(info,context)

End Sub

<Description("AR Transaction Number")> 
Public Overridable Property ARTransactionNumber As Long Implements ITmpFAR670ARTransaction.ARTransactionNumber
    Get
        ' Every property passes its own name as the column key. The string must match the column
        ' and the matching entry in PropertyDescriptors. A misspelled key still compiles and only
        ' fails when it is used.
        Return Getter("ARTransactionNumber")
    End Get
    Set (value As Long)
        Setter("ARTransactionNumber", value)
    End Set
End Property

<Description("Order Number")> 
Public Overridable Property OrderNumber As String Implements ITmpFAR670ARTransaction.OrderNumber
    Get
        Return Getter("OrderNumber")
    End Get
    Set (value As String)
        Setter("OrderNumber", value)
    End Set
End Property

<Description("Order Line Number ID")> 
Public Overridable Property OrderLineNumber As Decimal Implements ITmpFAR670ARTransaction.OrderLineNumber
    Get
        ' The value is read as Decimal, not an integer type, so fractional line numbers pass
        ' through unchanged.
        Return Getter("OrderLineNumber")
    End Get
    Set (value As Decimal)
        Setter("OrderLineNumber", value)
    End Set
End Property

<Description("Product Id")> 
Public Overridable Property ProductId As Long Implements ITmpFAR670ARTransaction.ProductId
    Get
        Return Getter("ProductId")
    End Get
    Set (value As Long)
        Setter("ProductId", value)
    End Set
End Property

<Description("SubSystem")> 
Public Overridable Property Subsystem As String Implements ITmpFAR670ARTransaction.Subsystem
    Get
        Return Getter("Subsystem")
    End Get
    Set (value As String)
        Setter("Subsystem", value)
    End Set
End Property

<Description("Batch")> 
Public Overridable Property Batch As String Implements ITmpFAR670ARTransaction.Batch
    Get
        Return Getter("Batch")
    End Get
    Set (value As String)
        Setter("Batch", value)
    End Set
End Property

<Description("Application ")> 
Public Overridable Property Application As String Implements ITmpFAR670ARTransaction.Application
    Get
        Return Getter("Application")
    End Get
    Set (value As String)
        Setter("Application", value)
    End Set
End Property

<Description("Organization Id")> 
Public Overridable Property OrganizationId As String Implements ITmpFAR670ARTransaction.OrganizationId
    Get
        Return Getter("OrganizationId")
    End Get
    Set (value As String)
        Setter("OrganizationId", value)
    End Set
End Property

<Description("Organization Unit Id")> 
Public Overridable Property OrganizationUnitId As String Implements ITmpFAR670ARTransaction.OrganizationUnitId
    Get
        Return Getter("OrganizationUnitId")
    End Get
    Set (value As String)
        Setter("OrganizationUnitId", value)
    End Set
End Property

<Description("Invoice Number")> 
Public Overridable Property InvoiceNumber As String Implements ITmpFAR670ARTransaction.InvoiceNumber
    Get
        Return Getter("InvoiceNumber")
    End Get
    Set (value As String)
        Setter("InvoiceNumber", value)
    End Set
End Property

<Description("Invoice Date")> 
Public Overridable Property InvoiceDate As Date Implements ITmpFAR670ARTransaction.InvoiceDate
    Get
        Return Getter("InvoiceDate")
    End Get
    Set (value As Date)
        Setter("InvoiceDate", value)
    End Set
End Property

<Description("Bill Customer Id")> 
Public Overridable Property BillMasterCustomerId As String Implements ITmpFAR670ARTransaction.BillMasterCustomerId
    Get
        Return Getter("BillMasterCustomerId")
    End Get
    Set (value As String)
        Setter("BillMasterCustomerId", value)
    End Set
End Property

''' <summary>
''' The bill and ship customers are each stored as a String master id paired with an Integer sub id.
''' The two halves are set independently and are not checked against each other.
''' </summary>
<Description("BillSubCustomerId")> 
Public Overridable Property BillSubCustomerId As Integer Implements ITmpFAR670ARTransaction.BillSubCustomerId
    Get
        Return Getter("BillSubCustomerId")
    End Get
    Set (value As Integer)
        Setter("BillSubCustomerId", value)
    End Set
End Property

<Description("Ship Customer Id")> 
Public Overridable Property ShipMasterCustomerId As String Implements ITmpFAR670ARTransaction.ShipMasterCustomerId
    Get
        Return Getter("ShipMasterCustomerId")
    End Get
    Set (value As String)
        Setter("ShipMasterCustomerId", value)
    End Set
End Property

<Description("ShipSubCustomerId")> 
Public Overridable Property ShipSubCustomerId As Integer Implements ITmpFAR670ARTransaction.ShipSubCustomerId
    Get
        Return Getter("ShipSubCustomerId")
    End Get
    Set (value As Integer)
        Setter("ShipSubCustomerId", value)
    End Set
End Property

<Description("Receipt Number")> 
Public Overridable Property ReceiptNumber As Long Implements ITmpFAR670ARTransaction.ReceiptNumber
    Get
        Return Getter("ReceiptNumber")
    End Get
    Set (value As Long)
        Setter("ReceiptNumber", value)
    End Set
End Property

<Description("Voucher Number")> 
Public Overridable Property VoucherNumber As Long Implements ITmpFAR670ARTransaction.VoucherNumber
    Get
        Return Getter("VoucherNumber")
    End Get
    Set (value As Long)
        Setter("VoucherNumber", value)
    End Set
End Property

<Description("Transaction Date")> 
Public Overridable Property TransactionDate As Date Implements ITmpFAR670ARTransaction.TransactionDate
    Get
        Return Getter("TransactionDate")
    End Get
    Set (value As Date)
        Setter("TransactionDate", value)
    End Set
End Property

<Description("Transaction Type Code")> 
Public Overridable Property TransactionTypeCode As ICode Implements ITmpFAR670ARTransaction.TransactionTypeCode
    Get
        ' Returns the code as an ICode object rather than its text. TransactionTypeCodeString
        ' below is the text view of the same column.
        Return Getter("TransactionTypeCode")
    End Get
    Set (value As ICode)
        Setter("TransactionTypeCode", value)
    End Set
End Property

''' <summary>
''' Text view of TransactionTypeCode for callers that work with plain strings. It has no Description
''' attribute, implements no interface member, and is absent from the PropertyDescriptors name list.
''' </summary>
Public Property TransactionTypeCodeString As String
    Get
        ' Reads the same TransactionTypeCode column, passing True as the second argument. The
        ' result is returned as a String.
        Return Getter("TransactionTypeCode", True)
    End Get
    Set (value As String)
        ' Looks up the text in the code list of the current TransactionTypeCode and converts the
        ' match to a code object. It then assigns through the ICode property so the normal Setter
        ' path runs. The current TransactionTypeCode must not be Nothing here, or the member
        ' access throws a NullReferenceException.
        Me.TransactionTypeCode = Me.TransactionTypeCode.List(value).ToCodeObject
    End Set
End Property

<Description("Actual Currency Code")> 
Public Overridable Property ActualCurrencyCode As String Implements ITmpFAR670ARTransaction.ActualCurrencyCode
    Get
        Return Getter("ActualCurrencyCode")
    End Get
    Set (value As String)
        Setter("ActualCurrencyCode", value)
    End Set
End Property

''' <summary>
''' ActualAmount, BaseAmount and ExchangeRate are stored separately, and no code here derives one
''' from the others. Callers must keep them consistent themselves.
''' </summary>
<Description("Actual Amount")> 
Public Overridable Property ActualAmount As Decimal Implements ITmpFAR670ARTransaction.ActualAmount
    Get
        Return Getter("ActualAmount")
    End Get
    Set (value As Decimal)
        Setter("ActualAmount", value)
    End Set
End Property

<Description("Base Amount")> 
Public Overridable Property BaseAmount As Decimal Implements ITmpFAR670ARTransaction.BaseAmount
    Get
        Return Getter("BaseAmount")
    End Get
    Set (value As Decimal)
        Setter("BaseAmount", value)
    End Set
End Property

<Description("Exchange Rate")> 
Public Overridable Property ExchangeRate As Decimal Implements ITmpFAR670ARTransaction.ExchangeRate
    Get
        Return Getter("ExchangeRate")
    End Get
    Set (value As Decimal)
        Setter("ExchangeRate", value)
    End Set
End Property

<Description("Exchange Rate Date")> 
Public Overridable Property ExchangeRateDate As Date Implements ITmpFAR670ARTransaction.ExchangeRateDate
    Get
        Return Getter("ExchangeRateDate")
    End Get
    Set (value As Date)
        Setter("ExchangeRateDate", value)
    End Set
End Property

<Description("Comments")> 
Public Overridable Property Comments As String Implements ITmpFAR670ARTransaction.Comments
    Get
        Return Getter("Comments")
    End Get
    Set (value As String)
        Setter("Comments", value)
    End Set
End Property

''' <summary>
''' Stored as a plain Boolean column. Setting it only writes the value and triggers no further
''' action in this class.
''' </summary>
<Description("Posted Flag")> 
Public Overridable Property PostedFlag As Boolean Implements ITmpFAR670ARTransaction.PostedFlag
    Get
        Return Getter("PostedFlag")
    End Get
    Set (value As Boolean)
        Setter("PostedFlag", value)
    End Set
End Property

<Description("GL Transaction Number")> 
Public Overridable Property GLTransactionNumber As Long Implements ITmpFAR670ARTransaction.GLTransactionNumber
    Get
        Return Getter("GLTransactionNumber")
    End Get
    Set (value As Long)
        Setter("GLTransactionNumber", value)
    End Set
End Property

''' <summary>
''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have getters only, so this class gives
''' callers no way to change them.
''' </summary>
<Description("Added By")> 
Public Overridable ReadOnly Property AddedBy As String Implements ITmpFAR670ARTransaction.AddedBy
    Get
        Return Getter("AddedBy")
    End Get
End Property

<Description("Added On")> 
Public Overridable ReadOnly Property AddedOn As Date Implements ITmpFAR670ARTransaction.AddedOn
    Get
        Return Getter("AddedOn")
    End Get
End Property

<Description("Changed By")> 
Public Overridable ReadOnly Property ChangedBy As String Implements ITmpFAR670ARTransaction.ChangedBy
    Get
        Return Getter("ChangedBy")
    End Get
End Property

<Description("Changed On")> 
Public Overridable ReadOnly Property ChangedOn As Date Implements ITmpFAR670ARTransaction.ChangedOn
    Get
        Return Getter("ChangedOn")
    End Get
End Property

''' <summary>
''' Read-only like the audit fields above. The value can only arrive through the row, schema or
''' serialized data the object was built from.
''' </summary>
<Description("Concurrency Identifier")> 
Public Overridable ReadOnly Property ConcurrencyId As Long Implements ITmpFAR670ARTransaction.ConcurrencyId
    Get
        Return Getter("ConcurrencyId")
    End Get
End Property

<Description("Reporting Job Identifier")> 
Public Overridable Property ReportingJobId As String Implements ITmpFAR670ARTransaction.ReportingJobId
    Get
        Return Getter("ReportingJobId")
    End Get
    Set (value As String)
        Setter("ReportingJobId", value)
    End Set
End Property


''' <summary>
''' Shared Shadows hides the base class's PropertyDescriptors. Callers get this version only when
''' they call it through this type; a call through BusinessObject reaches the base version.
''' </summary>
Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
    ' One-element filter array. Only properties that carry every attribute in it are returned.
    Dim attrCol(0) As Attribute
    ' Dim with an upper bound of 32 gives 33 slots, indexes 0 to 32, one per name assigned below.
    ' Adding a property means raising the bound and adding its name, or it falls out of the fixed
    ' order.
    Dim propertyNames(32) As String

    propertyNames(0) = "ARTransactionNumber"
    propertyNames(1) = "OrderNumber"
    propertyNames(2) = "OrderLineNumber"
    propertyNames(3) = "ProductId"
    propertyNames(4) = "Subsystem"
    propertyNames(5) = "Batch"
    propertyNames(6) = "Application"
    propertyNames(7) = "OrganizationId"
    propertyNames(8) = "OrganizationUnitId"
    propertyNames(9) = "InvoiceNumber"
    propertyNames(10) = "InvoiceDate"
    propertyNames(11) = "BillMasterCustomerId"
    propertyNames(12) = "BillSubCustomerId"
    propertyNames(13) = "ShipMasterCustomerId"
    propertyNames(14) = "ShipSubCustomerId"
    propertyNames(15) = "ReceiptNumber"
    propertyNames(16) = "VoucherNumber"
    propertyNames(17) = "TransactionDate"
    ' The name given is the ICode property, so binding shows TransactionTypeCode and not its
    ' String view.
    propertyNames(18) = "TransactionTypeCode"
    propertyNames(19) = "ActualCurrencyCode"
    propertyNames(20) = "ActualAmount"
    propertyNames(21) = "BaseAmount"
    propertyNames(22) = "ExchangeRate"
    propertyNames(23) = "ExchangeRateDate"
    propertyNames(24) = "Comments"
    propertyNames(25) = "PostedFlag"
    propertyNames(26) = "GLTransactionNumber"
    propertyNames(27) = "AddedBy"
    propertyNames(28) = "AddedOn"
    propertyNames(29) = "ChangedBy"
    propertyNames(30) = "ChangedOn"
    propertyNames(31) = "ConcurrencyId"
    propertyNames(32) = "ReportingJobId"
    ' BindableAttribute(True) limits the result to properties marked bindable.
    attrCol(0) = new BindableAttribute(True)

    ' Resolves the concrete API type registered for the interface, then fetches its property
    ' descriptors from the type cache, filtered by attrCol. Properties are therefore taken from
    ' that resolved type, not necessarily from this class.
    Dim coll as PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(ITmpFAR670ARTransaction)), attrCol)

    ' PropertyDescriptorCollection.Sort with a name array returns a new collection. The listed
    ' names come first in array order, and any other descriptors follow in alphabetical order.
    ' Names in the array that match no descriptor are skipped.
    Return coll.Sort(propertyNames)

End Function

End Class
End Namespace
