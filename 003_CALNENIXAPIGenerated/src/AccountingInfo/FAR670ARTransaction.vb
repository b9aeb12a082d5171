' Represents one AR transaction record as a business object whose typed properties each read and
' write a named field through the inherited Getter and Setter calls. The string passed in each
' accessor is what links a property to its stored field, and PropertyDescriptors uses the same
' names to order them. Objects can be created empty, attached to a collection with or without a
' DataRow, built from a schema, or rebuilt during deserialization, and ContainerType names the
' collection type that holds them. The audit and concurrency fields are exposed read-only, and
' PropertyDescriptors hands data binding the bindable properties of the matching API type in a
' fixed order.
Imports Gen = CALNENIX.API.Generated
Imports Com = CALNENIX.API.Core
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports System.Reflection

Namespace AccountingInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below so instances can be
''' serialized and restored; the description text is attribute metadata and plays no part in reading
''' or writing fields.
''' </summary>
<Serializable(), DescriptionAttribute("FAR670 AR Transaction")> _
Public Class FAR670ARTransaction
    Inherits Com.BusinessObject
    Implements API.AccountingInfo.IFAR670ARTransaction

    ''' <summary>
    ''' Parameterless constructor for a record with no collection or row; all setup is left to the
    ''' base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Attaches the object to a collection without a backing row by passing Nothing as the row
    ''' argument of the two-argument base constructor.
    ''' </summary>
    Public Sub New(ByVal Container As Com.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    ''' <summary>
    ''' Attaches the object to a collection and binds it to an existing DataRow, so the getters
    ''' below read whatever the base class builds from that row.
    ''' </summary>
    Public Sub New(ByVal Container As Com.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Builds the object from a schema rather than from a collection or row.
    ''' </summary>
    Public Sub New(ByVal Schema As Com.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Deserialization constructor used when restoring a serialized instance; it passes the stored
    ''' state straight to the base class, as this class keeps no fields of its own.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Returns the collection type, not an instance, that the base class associates with records of
    ''' this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(Gen.AccountingInfo.FAR670ARTransactions)
        End Get
    End Property
#Region "Class Members"
    ''' <summary>
    ''' Each property in this region follows one pattern: the getter asks Getter(Of T) for the named
    ''' field as the declared type, and the setter passes the value to Setter under the same name.
    ''' Changing the string would point the property at a different field, and the name also has to
    ''' match its entry in PropertyNames below.
    ''' </summary>
    Public Overridable Property ARTransactionNumber As Long Implements API.AccountingInfo.IFAR670ARTransaction.ARTransactionNumber
        Get
            Return Getter(Of Long)("ARTransactionNumber")
        End Get
        Set(value As Long)
            Setter("ARTransactionNumber", value)
        End Set
    End Property

    Public Overridable Property OrderNumber As String Implements API.AccountingInfo.IFAR670ARTransaction.OrderNumber
        Get
            Return Getter(Of String)("OrderNumber")
        End Get
        Set(value As String)
            Setter("OrderNumber", value)
        End Set
    End Property

    Public Overridable Property OrderLineNumber As Decimal Implements API.AccountingInfo.IFAR670ARTransaction.OrderLineNumber
        Get
            Return Getter(Of Decimal)("OrderLineNumber")
        End Get
        Set(value As Decimal)
            Setter("OrderLineNumber", value)
        End Set
    End Property

    Public Overridable Property ReportingJobId As Long Implements API.AccountingInfo.IFAR670ARTransaction.ReportingJobId
        Get
            Return Getter(Of Long)("ReportingJobId")
        End Get
        Set(value As Long)
            Setter("ReportingJobId", value)
        End Set
    End Property

    Public Overridable Property ProductId As Long Implements API.AccountingInfo.IFAR670ARTransaction.ProductId
        Get
            Return Getter(Of Long)("ProductId")
        End Get
        Set(value As Long)
            Setter("ProductId", value)
        End Set
    End Property

    Public Overridable Property Subsystem As String Implements API.AccountingInfo.IFAR670ARTransaction.Subsystem
        Get
            Return Getter(Of String)("Subsystem")
        End Get
        Set(value As String)
            Setter("Subsystem", value)
        End Set
    End Property

    Public Overridable Property Batch As String Implements API.AccountingInfo.IFAR670ARTransaction.Batch
        Get
            Return Getter(Of String)("Batch")
        End Get
        Set(value As String)
            Setter("Batch", value)
        End Set
    End Property

    Public Overridable Property Application As String Implements API.AccountingInfo.IFAR670ARTransaction.Application
        Get
            Return Getter(Of String)("Application")
        End Get
        Set(value As String)
            Setter("Application", value)
        End Set
    End Property

    Public Overridable Property OrganizationId As String Implements API.AccountingInfo.IFAR670ARTransaction.OrganizationId
        Get
            Return Getter(Of String)("OrganizationId")
        End Get
        Set(value As String)
            Setter("OrganizationId", value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements API.AccountingInfo.IFAR670ARTransaction.OrganizationUnitId
        Get
            Return Getter(Of String)("OrganizationUnitId")
        End Get
        Set(value As String)
            Setter("OrganizationUnitId", value)
        End Set
    End Property

    Public Overridable Property InvoiceNumber As String Implements API.AccountingInfo.IFAR670ARTransaction.InvoiceNumber
        Get
            Return Getter(Of String)("InvoiceNumber")
        End Get
        Set(value As String)
            Setter("InvoiceNumber", value)
        End Set
    End Property

    ''' <summary>
    ''' InvoiceDate, like the other Date properties, is read through Getter(Of Date), so its type
    ''' must stay Date for the Implements clause to match the interface.
    ''' </summary>
    Public Overridable Property InvoiceDate As Date Implements API.AccountingInfo.IFAR670ARTransaction.InvoiceDate
        Get
            Return Getter(Of Date)("InvoiceDate")
        End Get
        Set(value As Date)
            Setter("InvoiceDate", value)
        End Set
    End Property

    Public Overridable Property BillMasterCustomerId As String Implements API.AccountingInfo.IFAR670ARTransaction.BillMasterCustomerId
        Get
            Return Getter(Of String)("BillMasterCustomerId")
        End Get
        Set(value As String)
            Setter("BillMasterCustomerId", value)
        End Set
    End Property

    Public Overridable Property BillSubCustomerId As Integer Implements API.AccountingInfo.IFAR670ARTransaction.BillSubCustomerId
        Get
            Return Getter(Of Integer)("BillSubCustomerId")
        End Get
        Set(value As Integer)
            Setter("BillSubCustomerId", value)
        End Set
    End Property

    Public Overridable Property ShipMasterCustomerId As String Implements API.AccountingInfo.IFAR670ARTransaction.ShipMasterCustomerId
        Get
            Return Getter(Of String)("ShipMasterCustomerId")
        End Get
        Set(value As String)
            Setter("ShipMasterCustomerId", value)
        End Set
    End Property

    Public Overridable Property ShipSubCustomerId As Integer Implements API.AccountingInfo.IFAR670ARTransaction.ShipSubCustomerId
        Get
            Return Getter(Of Integer)("ShipSubCustomerId")
        End Get
        Set(value As Integer)
            Setter("ShipSubCustomerId", value)
        End Set
    End Property

    Public Overridable Property ReceiptNumber As Long Implements API.AccountingInfo.IFAR670ARTransaction.ReceiptNumber
        Get
            Return Getter(Of Long)("ReceiptNumber")
        End Get
        Set(value As Long)
            Setter("ReceiptNumber", value)
        End Set
    End Property

    Public Overridable Property VoucherNumber As Long Implements API.AccountingInfo.IFAR670ARTransaction.VoucherNumber
        Get
            Return Getter(Of Long)("VoucherNumber")
        End Get
        Set(value As Long)
            Setter("VoucherNumber", value)
        End Set
    End Property

    Public Overridable Property TransactionDate As Date Implements API.AccountingInfo.IFAR670ARTransaction.TransactionDate
        Get
            Return Getter(Of Date)("TransactionDate")
        End Get
        Set(value As Date)
            Setter("TransactionDate", value)
        End Set
    End Property

    ''' <summary>
    ''' TransactionTypeCode holds a code object (Com.ICode) rather than text;
    ''' TransactionTypeCodeString below reads and writes the same field in text form.
    ''' </summary>
    Public Overridable Property TransactionTypeCode As Com.ICode Implements API.AccountingInfo.IFAR670ARTransaction.TransactionTypeCode
        Get
            Return Getter(Of Com.ICode)("TransactionTypeCode")
        End Get
        Set(value As Com.ICode)
            Setter("TransactionTypeCode", value)
        End Set
    End Property

    ''' <summary>
    ''' Marked not bindable and not part of the interface, so a property list filtered on
    ''' BindableAttribute(True), as PropertyDescriptors requests, is meant to show the typed
    ''' TransactionTypeCode rather than this text duplicate.
    ''' </summary>
    <Bindable(False)>
    Public Property TransactionTypeCodeString As String
        Get
            ' Reads the same TransactionTypeCode field as the typed property but asks Getter for a
            ' String and passes the extra True argument, which the typed getter does not.
            Return Getter(Of String)("TransactionTypeCode", True)
        End Get
        Set(value As String)
            ' The text is looked up in the list reached through the current TransactionTypeCode
            ' object, and the resulting code object is stored through the typed property. This
            ' means TransactionTypeCode must already hold a code object before this setter is
            ' used, and the text must be a value that list can resolve.
            TransactionTypeCode = TransactionTypeCode.List(value).ToCodeObject
        End Set
    End Property

    Public Overridable Property ActualCurrencyCode As String Implements API.AccountingInfo.IFAR670ARTransaction.ActualCurrencyCode
        Get
            Return Getter(Of String)("ActualCurrencyCode")
        End Get
        Set(value As String)
            Setter("ActualCurrencyCode", value)
        End Set
    End Property

    ''' <summary>
    ''' ActualAmount, BaseAmount and ExchangeRate are stored as separate fields; none of these
    ''' setters derives one from the others, so callers must keep them consistent.
    ''' </summary>
    Public Overridable Property ActualAmount As Decimal Implements API.AccountingInfo.IFAR670ARTransaction.ActualAmount
        Get
            Return Getter(Of Decimal)("ActualAmount")
        End Get
        Set(value As Decimal)
            Setter("ActualAmount", value)
        End Set
    End Property

    Public Overridable Property BaseAmount As Decimal Implements API.AccountingInfo.IFAR670ARTransaction.BaseAmount
        Get
            Return Getter(Of Decimal)("BaseAmount")
        End Get
        Set(value As Decimal)
            Setter("BaseAmount", value)
        End Set
    End Property

    Public Overridable Property ExchangeRate As Decimal Implements API.AccountingInfo.IFAR670ARTransaction.ExchangeRate
        Get
            Return Getter(Of Decimal)("ExchangeRate")
        End Get
        Set(value As Decimal)
            Setter("ExchangeRate", value)
        End Set
    End Property

    Public Overridable Property ExchangeRateDate As Date Implements API.AccountingInfo.IFAR670ARTransaction.ExchangeRateDate
        Get
            Return Getter(Of Date)("ExchangeRateDate")
        End Get
        Set(value As Date)
            Setter("ExchangeRateDate", value)
        End Set
    End Property

    Public Overridable Property Comments As String Implements API.AccountingInfo.IFAR670ARTransaction.Comments
        Get
            Return Getter(Of String)("Comments")
        End Get
        Set(value As String)
            Setter("Comments", value)
        End Set
    End Property

    Public Overridable Property PostedFlag As Boolean Implements API.AccountingInfo.IFAR670ARTransaction.PostedFlag
        Get
            Return Getter(Of Boolean)("PostedFlag")
        End Get
        Set(value As Boolean)
            Setter("PostedFlag", value)
        End Set
    End Property

    Public Overridable Property GLTransactionNumber As Long Implements API.AccountingInfo.IFAR670ARTransaction.GLTransactionNumber
        Get
            Return Getter(Of Long)("GLTransactionNumber")
        End Get
        Set(value As Long)
            Setter("GLTransactionNumber", value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields from here down have getters only, so code using this class can read them
    ''' but cannot assign them through these properties.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements API.AccountingInfo.IFAR670ARTransaction.AddedBy
        Get
            Return Getter(Of String)("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date Implements API.AccountingInfo.IFAR670ARTransaction.AddedOn
        Get
            Return Getter(Of Date)("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements API.AccountingInfo.IFAR670ARTransaction.ChangedBy
        Get
            Return Getter(Of String)("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date Implements API.AccountingInfo.IFAR670ARTransaction.ChangedOn
        Get
            Return Getter(Of Date)("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' ConcurrencyId is read-only here like the audit fields, so it cannot be changed through this
    ''' class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements API.AccountingInfo.IFAR670ARTransaction.ConcurrencyId
        Get
            Return Getter(Of Long)("ConcurrencyId")
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds the property descriptor list used for binding. It resolves the API type registered
    ''' for the IFAR670ARTransaction interface, asks App.TypeCache for that type's properties that
    ''' match the bindable filter, and sorts them by the fixed name list.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim Filter() As Attribute

        ' A VB array bound is the highest index, so PropertyNames(32) has 33 slots, indices 0
        ' through 32, one for each name assigned below. Adding a property means raising the bound
        ' and adding its name, or the new property is left out of the intended order.
        Dim PropertyNames(32) As String
        PropertyNames(0) = "ARTransactionNumber"
        PropertyNames(1) = "OrderNumber"
        PropertyNames(2) = "OrderLineNumber"
        PropertyNames(3) = "ReportingJobId"
        PropertyNames(4) = "ProductId"
        PropertyNames(5) = "Subsystem"
        PropertyNames(6) = "Batch"
        PropertyNames(7) = "Application"
        PropertyNames(8) = "OrganizationId"
        PropertyNames(9) = "OrganizationUnitId"
        PropertyNames(10) = "InvoiceNumber"
        PropertyNames(11) = "InvoiceDate"
        PropertyNames(12) = "BillMasterCustomerId"
        PropertyNames(13) = "BillSubCustomerId"
        PropertyNames(14) = "ShipMasterCustomerId"
        PropertyNames(15) = "ShipSubCustomerId"
        PropertyNames(16) = "ReceiptNumber"
        PropertyNames(17) = "VoucherNumber"
        PropertyNames(18) = "TransactionDate"
        ' The list names the code-object property TransactionTypeCode, not
        ' TransactionTypeCodeString.
        PropertyNames(19) = "TransactionTypeCode"
        PropertyNames(20) = "ActualCurrencyCode"
        PropertyNames(21) = "ActualAmount"
        PropertyNames(22) = "BaseAmount"
        PropertyNames(23) = "ExchangeRate"
        PropertyNames(24) = "ExchangeRateDate"
        PropertyNames(25) = "Comments"
        PropertyNames(26) = "PostedFlag"
        PropertyNames(27) = "GLTransactionNumber"
        PropertyNames(28) = "AddedBy"
        PropertyNames(29) = "AddedOn"
        PropertyNames(30) = "ChangedBy"
        PropertyNames(31) = "ChangedOn"
        PropertyNames(32) = "ConcurrencyId"
        ' ReDim Filter(0) makes a one-element array, enough for the single attribute used as the
        ' filter.
        ReDim Filter(0)
        ' Only properties carrying BindableAttribute(True) are requested.
        Filter(0) = New System.ComponentModel.BindableAttribute(True)
        ' The properties come from the type returned by App.GetAPITypeForInterface rather than
        ' directly from GetType(FAR670ARTransaction), so which ones pass the filter depends on
        ' that type's attributes. Sort then orders them by PropertyNames.
        Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(API.AccountingInfo.IFAR670ARTransaction)), Filter).Sort(PropertyNames)

    End Function


End Class
End Namespace
