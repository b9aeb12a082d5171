' Exposes one accounts-receivable receipt record as read-only, strongly typed properties that
' satisfy the IARReceiptView interface, with no setters. Each property passes a key string
' identical to its own name to the inherited Getter and converts the returned value with CType to
' the declared type. The constructors only forward their arguments to Core.BusinessObject, so any
' loading of values from a DataRow, schema or serialized stream happens in the base class. The
' shared PropertyDescriptors function builds the descriptor set used for data binding and fixes
' the order in which the scalar columns appear.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.Shared
Imports CALNENIX.API

Namespace AccountingInfo

''' <summary>
''' Serializable lets instances be copied by the .NET serializer, and the Description text is what
''' designer or binding tools show for the type.
''' </summary>
<Serializable, _
Description("AR Receipt View")> Public Class ARReceiptView : Inherits Core.BusinessObject : Implements CALNENIX.API.AccountingInfo.IARReceiptView
    ''' <summary>
    ''' Creates an object that belongs to no collection and has no row, leaving all state to the
    ''' parameterless base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.new
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection but passes Nothing for the row, so the base starts
    ''' without any record data.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.new(Container, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches the object to a collection and hands the base a DataRow, from which Getter can
    ''' later read values by name.
    ''' </summary>
    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.new(Container, Row)
    End Sub

    ''' <summary>
    ''' Builds the object from a schema rather than a container, for callers that only have the
    ''' column layout.
    ''' </summary>
    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.new(Schema)
    End Sub

    ''' <summary>
    ''' This signature is the one the .NET serializer calls when it rebuilds an object that carries
    ''' custom serialization data. It must stay if the base writes such data, or deserialization
    ''' fails.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' Reports ARReceiptViewList as the collection type for this object, so code asking the base
    ''' for its container type gets the list class rather than a generic collection.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(ARReceiptViewList)
        End Get
    End Property

    ''' <summary>
    ''' CType works on the boxed value at run time, so a stored Integer or numeric string widens to
    ''' Long. If Getter yields Nothing the result is 0, and an unconvertible value raises
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptNumber() As Long Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptNumber
        Get
            Return CType(Getter("ReceiptNumber"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Each key string is separate from the property name, so renaming a property without its key,
    ''' or changing only the key, makes the two drift apart.
    ''' </summary>
    Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Batch() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.Batch
        Get
            Return CType(Getter("Batch"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns a code object rather than text. This is a reference cast: Nothing stays Nothing and
    ''' an object of another type raises InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptTypeCode() As Core.ICode Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptTypeCode
        Get
            Return CType(Getter("ReceiptTypeCode"), Core.ICode)
        End Get
    End Property

    ''' <summary>
    ''' Reads the same ReceiptTypeCode key but passes True as a second argument and converts the
    ''' result to String. This lets callers get text without touching the Core.ICode object. Unlike
    ''' most properties here it is not Overridable, and it is absent from the sort list in
    ''' PropertyDescriptors.
    ''' </summary>
    Public ReadOnly Property ReceiptTypeCodeString() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptTypeCodeString
        Get
            Return CType(Getter("ReceiptTypeCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CurrencyCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CurrencyCode
        Get
            Return CType(Getter("CurrencyCode"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Application() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.Application
        Get
            Return CType(Getter("Application"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property MasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.MasterCustomerId
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
    End Property

    ''' <summary>
    ''' Converts to Integer, while ReceiptNumber and ConcurrencyId use Long. A stored value outside
    ''' the Integer range makes CType throw OverflowException.
    ''' </summary>
    Public Overridable ReadOnly Property SubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptView.SubCustomerId
        Get
            Return CType(Getter("SubCustomerId"), Integer)
        End Get
    End Property

    Public Overridable ReadOnly Property BillMasterCustomerId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.BillMasterCustomerId
        Get
            Return CType(Getter("BillMasterCustomerId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property BillSubCustomerId() As Integer Implements CALNENIX.API.AccountingInfo.IARReceiptView.BillSubCustomerId
        Get
            Return CType(Getter("BillSubCustomerId"), Integer)
        End Get
    End Property

    ''' <summary>
    ''' Converting Nothing to Date gives the default 1/1/0001 00:00:00, so a missing value looks
    ''' like a real date rather than an error.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptDate
        Get
            Return CType(Getter("ReceiptDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Like ReceiptTypeCode, this returns the code object, and ReceiptStatusCodeString below gives
    ''' the text form of the same key.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptStatusCode() As Core.ICode Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptStatusCode
        Get
            Return CType(Getter("ReceiptStatusCode"), Core.ICode)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ReceiptTypeCodeString: same key, True as the extra argument, String result,
    ''' not Overridable and not in the sort list.
    ''' </summary>
    Public ReadOnly Property ReceiptStatusCodeString() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptStatusCodeString
        Get
            Return CType(Getter("ReceiptStatusCode", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ReceiptStatusDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptStatusDate
        Get
            Return CType(Getter("ReceiptStatusDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Converting to Boolean with CType also accepts numbers (zero is False, any other value True)
    ''' and the strings "True" or "False". Nothing gives False.
    ''' </summary>
    Public Overridable ReadOnly Property PostedFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptView.PostedFlag
        Get
            Return CType(Getter("PostedFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Amounts are read as Decimal, so money values keep their exact base-ten digits with no binary
    ''' rounding. A stored Double is converted at run time.
    ''' </summary>
    Public Overridable ReadOnly Property BaseAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.BaseAmount
        Get
            Return CType(Getter("BaseAmount"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property ActualAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.ActualAmount
        Get
            Return CType(Getter("ActualAmount"), Decimal)
        End Get
    End Property

    ''' <summary>
    ''' The rate is returned exactly as stored. No property here combines it with BaseAmount or
    ''' ActualAmount, so callers must do any conversion themselves.
    ''' </summary>
    Public Overridable ReadOnly Property ExchangeRate() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.ExchangeRate
        Get
            Return CType(Getter("ExchangeRate"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property ExchangeRateDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.ExchangeRateDate
        Get
            Return CType(Getter("ExchangeRateDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ReceiptReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptReference
        Get
            Return CType(Getter("ReceiptReference"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property POReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.POReference
        Get
            Return CType(Getter("POReference"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CheckReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CheckReference
        Get
            Return CType(Getter("CheckReference"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCReference
        Get
            Return CType(Getter("CCReference"), String)
        End Get
    End Property

    ''' <summary>
    ''' Credit card dates such as this one fall back to 1/1/0001 when Getter yields Nothing, the
    ''' same as ReceiptDate.
    ''' </summary>
    Public Overridable ReadOnly Property CCExpirationDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCExpirationDate
        Get
            Return CType(Getter("CCExpirationDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property CCName() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCName
        Get
            Return CType(Getter("CCName"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCAddress1() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCAddress1
        Get
            Return CType(Getter("CCAddress1"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCCity() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCCity
        Get
            Return CType(Getter("CCCity"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCState() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCState
        Get
            Return CType(Getter("CCState"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCPostalCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCPostalCode
        Get
            Return CType(Getter("CCPostalCode"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCCountryCode() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCCountryCode
        Get
            Return CType(Getter("CCCountryCode"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCAuthorization() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCAuthorization
        Get
            Return CType(Getter("CCAuthorization"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCManualAuthFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCManualAuthFlag
        Get
            Return CType(Getter("CCManualAuthFlag"), Boolean)
        End Get
    End Property

    Public Overridable ReadOnly Property CCRejectReason() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCRejectReason
        Get
            Return CType(Getter("CCRejectReason"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCBatch() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCBatch
        Get
            Return CType(Getter("CCBatch"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returned as Decimal rather than Long, so a stored fractional value comes through unchanged
    ''' instead of being rounded.
    ''' </summary>
    Public Overridable ReadOnly Property CCIssuerNumber() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCIssuerNumber
        Get
            Return CType(Getter("CCIssuerNumber"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property CCStartDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCStartDate
        Get
            Return CType(Getter("CCStartDate"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property CCSettlementNumber() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCSettlementNumber
        Get
            Return CType(Getter("CCSettlementNumber"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCTransactionId() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCTransactionId
        Get
            Return CType(Getter("CCTransactionId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property Comments() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Read as Long like ReceiptNumber. The view has no setters, so this value is only exposed here
    ''' and never changed by this class.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.AccountingInfo.IARReceiptView.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property DeferredCCAuthExpDate() As Date Implements CALNENIX.API.AccountingInfo.IARReceiptView.DeferredCCAuthExpDate
        Get
            Return CType(Getter("DeferredCCAuthExpDate"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Read through the same Boolean conversion as PostedFlag, so a missing value reads as False.
    ''' </summary>
    Public Overridable ReadOnly Property CreditCardFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptView.CreditCardFlag
        Get
            Return CType(Getter("CreditCardFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' The deferred and deposit amounts follow the same Base/Actual pairing as BaseAmount and
    ''' ActualAmount, and each is read independently.
    ''' </summary>
    Public Overridable ReadOnly Property BaseDeferredAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.BaseDeferredAmount
        Get
            Return CType(Getter("BaseDeferredAmount"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property ActualDeferredAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.ActualDeferredAmount
        Get
            Return CType(Getter("ActualDeferredAmount"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property BaseDepositAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.BaseDepositAmount
        Get
            Return CType(Getter("BaseDepositAmount"), Decimal)
        End Get
    End Property

    Public Overridable ReadOnly Property ActualDepositAmount() As Decimal Implements CALNENIX.API.AccountingInfo.IARReceiptView.ActualDepositAmount
        Get
            Return CType(Getter("ActualDepositAmount"), Decimal)
        End Get
    End Property

    ''' <summary>
    ''' Converted to Long, so a numeric string stored under this key is parsed. A non-numeric string
    ''' raises InvalidCastException.
    ''' </summary>
    Public Overridable ReadOnly Property NachaTraceNumber() As Long Implements CALNENIX.API.AccountingInfo.IARReceiptView.NachaTraceNumber
        Get
            Return CType(Getter("NachaTraceNumber"), Long)
        End Get
    End Property

    Public Overridable ReadOnly Property PartialCCAccountNumber() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.PartialCCAccountNumber
        Get
            Return CType(Getter("PartialCCAccountNumber"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property OriginalCCReference() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.OriginalCCReference
        Get
            Return CType(Getter("OriginalCCReference"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCReferenceStartDigits() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCReferenceStartDigits
        Get
            Return CType(Getter("CCReferenceStartDigits"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CCReferenceEndDigits() As String Implements CALNENIX.API.AccountingInfo.IARReceiptView.CCReferenceEndDigits
        Get
            Return CType(Getter("CCReferenceEndDigits"), String)
        End Get
    End Property

    ''' <summary>
    ''' Returns a customer object rather than an id. It is not listed in the sort order, so it is
    ''' placed after the 56 named columns.
    ''' </summary>
    Public Overridable ReadOnly Property BillToCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AccountingInfo.IARReceiptView.BillToCustomer
        Get
            Return CType(Getter("BillToCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' Same reference cast as BillToCustomer. Nothing is returned as Nothing, and no check compares
    ''' it with MasterCustomerId or SubCustomerId.
    ''' </summary>
    Public Overridable ReadOnly Property PayorCustomer() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.AccountingInfo.IARReceiptView.PayorCustomer
        Get
            Return CType(Getter("PayorCustomer"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' Returns a whole list of line summaries through one Getter call. This child list is also left
    ''' out of the sort list, so binding puts it after the scalar columns.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptOrderlineInfo() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList Implements CALNENIX.API.AccountingInfo.IARReceiptView.ReceiptOrderlineInfo
        Get
            Return CType(Getter("ReceiptOrderlineInfo"), CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList)
        End Get
    End Property

    ''' <summary>
    ''' The last property in both the class and the sort list, read through the same Boolean
    ''' conversion as the other flags.
    ''' </summary>
    Public Overridable ReadOnly Property PresettledFlag() As Boolean Implements CALNENIX.API.AccountingInfo.IARReceiptView.PresettledFlag
        Get
            Return CType(Getter("PresettledFlag"), Boolean)
        End Get
    End Property

    ''' <summary>
    ''' Shared, so a binding layer can get column descriptors without an instance. The result comes
    ''' from the API type mapped to IARReceiptView, not from this class directly.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Fixes the display order for 56 properties, written four names per line. The five left
        ' out (the two code-string properties, both customer objects and ReceiptOrderlineInfo)
        ' come after these in the collection's default order. A name here that matches no
        ' descriptor is ignored by Sort, so a typo changes the order without any error.
        Dim SortList() As String = {"ReceiptNumber", "OrganizationId", "OrganizationUnitId", "Batch", _
                "ReceiptTypeCode", "CurrencyCode", "Application", "MasterCustomerId", _
                "SubCustomerId", "BillMasterCustomerId", "BillSubCustomerId", "ReceiptDate", _
                "ReceiptStatusCode", "ReceiptStatusDate", "PostedFlag", "BaseAmount", _
                "ActualAmount", "ExchangeRate", "ExchangeRateDate", "ReceiptReference", _
                "POReference", "CheckReference", "CCReference", "CCExpirationDate", _
                "CCName", "CCAddress1", "CCCity", "CCState", _
                "CCPostalCode", "CCCountryCode", "CCAuthorization", "CCManualAuthFlag", _
                "CCRejectReason", "CCBatch", "CCIssuerNumber", "CCStartDate", _
                "CCSettlementNumber", "CCTransactionId", "Comments", "AddedBy", _
                "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", _
                "DeferredCCAuthExpDate", "CreditCardFlag", "BaseDeferredAmount", "ActualDeferredAmount", _
                "BaseDepositAmount", "ActualDepositAmount", "NachaTraceNumber", "PartialCCAccountNumber", _
                "OriginalCCReference", "CCReferenceStartDigits", "CCReferenceEndDigits", "PresettledFlag"}
        ' A Bindable(True) attribute is passed with the type lookup, so the descriptor request is
        ' tied to data-binding use.
        Dim CustomAtts() As Attribute = {New BindableAttribute(True)}
        ' Resolves the concrete API type for the interface first and then asks the type cache for
        ' its properties. The descriptors therefore follow whatever type App maps to
        ' IARReceiptView.
        Dim BaseProps As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.AccountingInfo.IARReceiptView)), CustomAtts)
        ' PropertyDescriptorCollection.Sort returns a new collection: the names in SortList come
        ' first in array order, and every other property follows in the default alphabetical
        ' order.
        Return BaseProps.Sort(SortList)
    End Function

End Class
End Namespace
