Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports App
Imports CALNENIX.API
Imports CALNENIX.API.Core

Namespace AccountingInfo
''' <summary>
''' Receipt data object. Stored fields are read and written by name through the inherited Getter and
''' Setter. Working values for transfers, card and check entry, and point of sale are kept in the
''' Friend fields below. The business methods at the end only throw, and a derived class overrides
''' them.
''' </summary>
<Serializable(), Description("AR Receipt")>
Public Class ARReceipt
    Inherits BusinessObject
    Implements API.AccountingInfo.IARReceipt

    ''' <summary>
    ''' Working values. None of these go through Setter, so assigning one never changes a field read
    ''' by Getter. They are Friend so that code in the same assembly can fill the ones whose
    ''' properties are read-only. ICodeList and List fields stay Nothing until something assigns
    ''' them.
    ''' </summary>
    Friend _OrderBalanceAmount As Decimal
    Friend _UnappliedAmount As Decimal
    Friend _CurrencyCodeList As ICodeList
    Friend _ReceiptTypeCodeList As ICodeList
    Friend _IsCreditCardReceipt As Boolean
    Friend _ReceiptDetails As IReceiptDetails
    Friend _IsReceiptEditable As Boolean
    Friend _ReceiptReversals As IReceiptReversals
    Friend _IsReversible As Boolean
    Friend _IsChargeBack As Boolean
    Friend _IsPreSettled As Boolean
    Friend _IsRefundProcessed As Boolean
    Friend _XferFromSalesAmt As Decimal
    Friend _XferFromThisReceiptAmt As Decimal
    Friend _XferFromOtherReceiptsAmt As Decimal
    Friend _XferFromOrderBalanceAmt As Decimal
    Friend _XferFromAvailForTransferAmt As Decimal
    Friend _XferFromTransferAmt As Decimal
    Friend _XferFromBalanceAfterXferAmt As Decimal
    Friend _XferTransferModeList As ICodeList
    Friend _XferOrderNumberList As ICodeList
    Friend _XferReceiptNumberList As ICodeList
    Friend _XferOrderLineNumberFromList As ICodeList
    Friend _XferOrderLineNumberToList As ICodeList
    Friend _XferToSalesAmt As Decimal
    Friend _XferToReceiptAmt As Decimal
    Friend _XferToOrderBalanceAmt As Decimal
    Friend _XferToTransferAmt As Decimal
    Friend _XferToBalanceAfterTransferAmt As Decimal
    ''' <summary>
    ''' String working values start as String.Empty, so an untouched one reads as an empty string,
    ''' not Nothing. A setter can still store Nothing.
    ''' </summary>
    Friend _XferOrderNumberFrom As String = String.Empty
    Friend _XferOrderLineNumberFrom As Integer
    Friend _XferOrderNumberTo As String = String.Empty
    Friend _XferOrderLineNumberTo As Integer
    Friend _XferPopulateFromOrder As Boolean
    Friend _XferPopulateToOrder As Boolean
    Friend _XferTransferMode As String = String.Empty
    Friend _XferFromShipToName As String = String.Empty
    Friend _XferFromBillToName As String = String.Empty
    Friend _XferFromProductDesc As String = String.Empty
    Friend _XferToProductDesc As String = String.Empty
    Friend _XferToBillToName As String = String.Empty
    Friend _XferToShipToName As String = String.Empty
    Friend _XferToBillMasterCustomerId As String = String.Empty
    Friend _XferToBillSubCustomerId As Integer
    Friend _XferToShipMasterCustomerId As String = String.Empty
    Friend _XferToShipSubCustomerId As Integer
    Friend _PaymentAmount As Decimal
    Friend _CCReferenceDecrypted As String = String.Empty
    Friend _Cvv2Number As String = String.Empty
    Friend _CCManualAuthorizationCode As String = String.Empty
    Friend _XferToDeferredAmountNotCollected As Decimal
    Friend _IsReceiptAlreadyTransferred As Boolean
    Friend _IPAddress As String = String.Empty
    Friend _PayorHasCreditCardOfRecord As Boolean
    Friend _PayorCanMakeThisCreditCardOfRecord As Boolean
    Friend _FederalTaxId As String = String.Empty
    Friend _DriversLicenseNumber As String = String.Empty
    Friend _DriversLicenseStateCode As String = String.Empty
    ''' <summary>
    ''' Unset Date fields hold Date.MinValue, and unset Decimal, Integer and Long fields hold zero.
    ''' An amount never filled in cannot be told apart from a real zero amount.
    ''' </summary>
    Friend _BirthDate As Date
    Friend _IsEcheckReceipt As Boolean
    Friend _XferToOrderCurrencyCode As String = String.Empty
    Friend _XferToOrderXrate As Decimal
    Friend _XferToOrderXrateDate As Date
    Friend _XferFromOrderXrateDate As Date
    Friend _XferFromOrderXrate As Decimal
    Friend _XferFromOrderCurrencyCode As String = String.Empty
    Friend _XferAmountInReceiptCurrency As Decimal
    Friend _PersonalIdentifier As String = String.Empty
    Friend _PersonalIdentifierList As ICodeList
    Friend _SessionID As String = String.Empty
    Friend _CustomerCreditCardProfileId As Long
    Friend _ReceiptChargedbackFlag As Boolean
    Friend _XferFromDeferredCCAmount As Decimal
    Friend _XferFromOtherReceiptsDeferredCCAmt As Decimal
    Friend _XferFromDeferredCCAvailForTransferAmt As Decimal
    Friend _XferFromDeferredCCTransferAmt As Decimal
    Friend _XferToDeferredCCReceiptAmt As Decimal
    Friend _XferToDeferredCCTransferAmt As Decimal
    Friend _ReceiptTypeDescription As String = String.Empty
    Friend _CanViewPayorChangeHistory As Boolean
    Friend _PreviousAuthorizationId As Long
    Friend _PhoneNumber As String = String.Empty
    Friend _EmailAddress As String = String.Empty
    Friend _VantivCheckTypeList As ICodeList
    Friend _IsPayPalReceipt As Boolean
    Friend _PaypalPayorId As String = String.Empty
    Friend _PaypalToken As String = String.Empty
    Friend _AutoRenewToCCFlag As Boolean
    ''' <summary>
    ''' Nothing until a list is assigned, so callers must check before iterating.
    ''' </summary>
    Friend _OrderNumberAndLinesForAutoRenew As List(Of Tuple(Of String, Integer))
    Friend _ShowCreditCardActivitiesGroup As Boolean
    Friend _ShowAuthorizeCreditCardTask As Boolean
    Friend _POSTrackData As String = String.Empty
    Friend _POSCapability As String = String.Empty
    Friend _POSEntryMode As String = String.Empty
    Friend _POSCardholderID As String = String.Empty
    Friend _POSTerminalID As String = String.Empty
    Friend _POSIsKiosk As Boolean
    Friend _AddCCToOrderLine As Boolean

#Region "Constructors"
    ''' <summary>
    ''' The new business object constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' In VB, the field initializers above run after the base constructor returns, in every
        ' constructor here. While BusinessObject's constructor runs, the String working fields are
        ' still Nothing. Any of them set during that call is reset to String.Empty afterwards.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The container constructor
    ''' </summary>
    ''' <param name="Container"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' The existing business object constructor
    ''' </summary>
    ''' <param name="Container"></param>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    ''' <summary>
    ''' The schema constructor
    ''' </summary>
    ''' <param name="Schema"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' Required by the .net serializer, but not used by CALNENIX
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' Used when deserializing. Because the field initializers run after this base call, the
        ' String working fields come back as String.Empty unless something sets them later.
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' The type of container that can/will hold this business object type
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            ' Reports the collection type ARReceipts to the base class. It returns the type only;
            ' no collection is created here.
            Return GetType(ARReceipts)
        End Get
    End Property

#End Region

#Region "Persistent Properties"
    <BindableAttribute(True)>
    Public Overridable Property [ReceiptNumber]() As Long Implements API.AccountingInfo.IARReceipt.ReceiptNumber
        Get
            ' The string key, not the property name, decides which stored field is read, so a
            ' renamed property must keep its key. With Option Strict Off, Getter's result is
            ' converted to Long at runtime. A value that cannot convert throws here instead of
            ' failing to compile.
            Return Getter("ReceiptNumber")
        End Get
        Set(ByVal Value As Long)
            ' The value is handed to Setter as given, and this class applies no range or format
            ' check.
            Me.Setter("ReceiptNumber", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [OrganizationId]() As String Implements API.AccountingInfo.IARReceipt.OrganizationId
        Get
            Return Getter("OrganizationId")
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [OrganizationUnitId]() As String Implements API.AccountingInfo.IARReceipt.OrganizationUnitId
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            Me.Setter("OrganizationUnitId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [Batch]() As String Implements API.AccountingInfo.IARReceipt.Batch
        Get
            Return Getter("Batch")
        End Get
        Set(ByVal Value As String)
            Me.Setter("Batch", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ReceiptTypeCode]() As ICode Implements API.AccountingInfo.IARReceipt.ReceiptTypeCode
        Get
            Return Getter("ReceiptTypeCode")
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("ReceiptTypeCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' String representation of property ReceiptTypeCode
    ''' </summary>
    ''' <value></value>
    ''' <returns> String</returns>
    ''' <remarks> String</remarks>
    <BindableAttribute(True)>
    Public Property [ReceiptTypeCodeString]() As String
        Get
            Return Getter("ReceiptTypeCode", True)
        End Get
        Set(ByVal value As String)
            ' The lookup uses the List of the current ReceiptTypeCode, so ReceiptTypeCode must
            ' already hold a code object. If it is Nothing, this line throws
            ' NullReferenceException. The result goes through the ReceiptTypeCode setter, so it
            ' replaces the whole code object.
            Me.ReceiptTypeCode = Me.ReceiptTypeCode.List(value).ToCodeObject
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CurrencyCode]() As String Implements API.AccountingInfo.IARReceipt.CurrencyCode
        Get
            Return Getter("CurrencyCode")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CurrencyCode", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [Application]() As String Implements API.AccountingInfo.IARReceipt.Application
        Get
            Return Getter("Application")
        End Get
        Set(ByVal Value As String)
            Me.Setter("Application", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [MasterCustomerId]() As String Implements API.AccountingInfo.IARReceipt.MasterCustomerId
        Get
            Return Getter("MasterCustomerId")
        End Get
        Set(ByVal Value As String)
            Me.Setter("MasterCustomerId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [SubCustomerId]() As Integer Implements API.AccountingInfo.IARReceipt.SubCustomerId
        Get
            Return Getter("SubCustomerId")
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("SubCustomerId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BillMasterCustomerId]() As String Implements API.AccountingInfo.IARReceipt.BillMasterCustomerId
        Get
            Return Getter("BillMasterCustomerId")
        End Get
        Set(ByVal Value As String)
            Me.Setter("BillMasterCustomerId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BillSubCustomerId]() As Integer Implements API.AccountingInfo.IARReceipt.BillSubCustomerId
        Get
            Return Getter("BillSubCustomerId")
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("BillSubCustomerId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ReceiptDate]() As Date Implements API.AccountingInfo.IARReceipt.ReceiptDate
        Get
            Return Getter("ReceiptDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("ReceiptDate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ReceiptStatusCode]() As ICode Implements API.AccountingInfo.IARReceipt.ReceiptStatusCode
        Get
            Return Getter("ReceiptStatusCode")
        End Get
        Set(ByVal Value As ICode)
            Me.Setter("ReceiptStatusCode", Value)
        End Set
    End Property

    ''' <summary>
    ''' String representation of property ReceiptStatusCode
    ''' </summary>
    ''' <value></value>
    ''' <returns> String</returns>
    ''' <remarks> String</remarks>
    <BindableAttribute(True)>
    Public Property [ReceiptStatusCodeString]() As String Implements CALNENIX.API.AccountingInfo.IARReceipt.ReceiptStatusCodeString
        Get
            Return Getter("ReceiptStatusCode", True)
        End Get
        Set(ByVal value As String)
            ' Same rule as ReceiptTypeCodeString: ReceiptStatusCode must already be set, because
            ' its List resolves the string.
            Me.ReceiptStatusCode = Me.ReceiptStatusCode.List(value).ToCodeObject
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ReceiptStatusDate]() As Date Implements API.AccountingInfo.IARReceipt.ReceiptStatusDate
        Get
            Return Getter("ReceiptStatusDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("ReceiptStatusDate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PostedFlag]() As Boolean Implements API.AccountingInfo.IARReceipt.PostedFlag
        Get
            Return Getter("PostedFlag")
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("PostedFlag", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BaseAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.BaseAmount
        Get
            Return Getter("BaseAmount")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("BaseAmount", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ActualAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.ActualAmount
        Get
            Return Getter("ActualAmount")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("ActualAmount", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [Xrate]() As Decimal Implements API.AccountingInfo.IARReceipt.Xrate
        Get
            Return Getter("Xrate")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("Xrate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XrateDate]() As Date Implements API.AccountingInfo.IARReceipt.XrateDate
        Get
            Return Getter("XrateDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("XrateDate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ReceiptReference]() As String Implements API.AccountingInfo.IARReceipt.ReceiptReference
        Get
            Return Getter("ReceiptReference")
        End Get
        Set(ByVal Value As String)
            Me.Setter("ReceiptReference", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [POReference]() As String Implements API.AccountingInfo.IARReceipt.POReference
        Get
            Return Getter("POReference")
        End Get
        Set(ByVal Value As String)
            Me.Setter("POReference", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CheckReference]() As String Implements API.AccountingInfo.IARReceipt.CheckReference
        Get
            Return Getter("CheckReference")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CheckReference", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCReference]() As String Implements API.AccountingInfo.IARReceipt.CCReference
        Get
            Return Getter("CCReference")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCReference", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCExpirationDate]() As Date Implements API.AccountingInfo.IARReceipt.CCExpirationDate
        Get
            Return Getter("CCExpirationDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("CCExpirationDate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCName]() As String Implements API.AccountingInfo.IARReceipt.CCName
        Get
            Return Getter("CCName")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCName", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCAddress1]() As String Implements API.AccountingInfo.IARReceipt.CCAddress1
        Get
            Return Getter("CCAddress1")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCAddress1", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCCity]() As String Implements API.AccountingInfo.IARReceipt.CCCity
        Get
            Return Getter("CCCity")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCCity", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCState]() As String Implements API.AccountingInfo.IARReceipt.CCState
        Get
            Return Getter("CCState")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCState", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCPostalCode]() As String Implements API.AccountingInfo.IARReceipt.CCPostalCode
        Get
            Return Getter("CCPostalCode")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCPostalCode", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCCountryCode]() As String Implements API.AccountingInfo.IARReceipt.CCCountryCode
        Get
            Return Getter("CCCountryCode")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCCountryCode", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCAuthorization]() As String Implements API.AccountingInfo.IARReceipt.CCAuthorization
        Get
            Return Getter("CCAuthorization")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCAuthorization", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCManualAuthFlag]() As Boolean Implements API.AccountingInfo.IARReceipt.CCManualAuthFlag
        Get
            Return Getter("CCManualAuthFlag")
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("CCManualAuthFlag", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCRejectReason]() As String Implements API.AccountingInfo.IARReceipt.CCRejectReason
        Get
            Return Getter("CCRejectReason")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCRejectReason", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCBatch]() As String Implements API.AccountingInfo.IARReceipt.CCBatch
        Get
            Return Getter("CCBatch")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCBatch", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCIssuerNumber]() As Integer Implements API.AccountingInfo.IARReceipt.CCIssuerNumber
        Get
            Return Getter("CCIssuerNumber")
        End Get
        Set(ByVal Value As Integer)
            Me.Setter("CCIssuerNumber", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCStartDate]() As Date Implements API.AccountingInfo.IARReceipt.CCStartDate
        Get
            Return Getter("CCStartDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("CCStartDate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCSettlementNumber]() As String Implements API.AccountingInfo.IARReceipt.CCSettlementNumber
        Get
            Return Getter("CCSettlementNumber")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCSettlementNumber", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCTransactionId]() As String Implements API.AccountingInfo.IARReceipt.CCTransactionId
        Get
            Return Getter("CCTransactionId")
        End Get
        Set(ByVal Value As String)
            Me.Setter("CCTransactionId", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [Comments]() As String Implements API.AccountingInfo.IARReceipt.Comments
        Get
            Return Getter("Comments")
        End Get
        Set(ByVal Value As String)
            Me.Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields and ConcurrencyId have no setter, so this class can read them but never
    ''' assign them.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [AddedBy]() As String Implements API.AccountingInfo.IARReceipt.AddedBy
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [AddedOn]() As Date Implements API.AccountingInfo.IARReceipt.AddedOn
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ChangedBy]() As String Implements API.AccountingInfo.IARReceipt.ChangedBy
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ChangedOn]() As Date Implements API.AccountingInfo.IARReceipt.ChangedOn
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements API.AccountingInfo.IARReceipt.ConcurrencyId
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property

#End Region

#Region "Reference Properties"
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [CreditCardLevel2Info]() As API.CreditCardInfo.ICreditCardLevel2Info Implements API.AccountingInfo.IARReceipt.CreditCardLevel2Info
        Get
            Return Getter("CreditCardLevel2Info")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [Transactions]() As API.AccountingInfo.IARTransactions Implements API.AccountingInfo.IARReceipt.Transactions
        Get
            Return Getter("Transactions")
        End Get
    End Property
    ''' <summary>
    ''' This field and the deferred and deposit amounts below go through Getter and Setter, so they
    ''' are stored values despite the region they sit in.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [DeferredCCAuthExpDate]() As Date Implements API.AccountingInfo.IARReceipt.DeferredCCAuthExpDate
        Get
            Return Getter("DeferredCCAuthExpDate")
        End Get
        Set(ByVal Value As Date)
            Me.Setter("DeferredCCAuthExpDate", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CreditCardFlag]() As Boolean Implements API.AccountingInfo.IARReceipt.CreditCardFlag
        Get
            Return Getter("CreditCardFlag")
        End Get
        Set(ByVal Value As Boolean)
            Me.Setter("CreditCardFlag", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BaseDeferredAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.BaseDeferredAmount
        Get
            Return Getter("BaseDeferredAmount")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("BaseDeferredAmount", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ActualDeferredAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.ActualDeferredAmount
        Get
            Return Getter("ActualDeferredAmount")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("ActualDeferredAmount", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BaseDepositAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.BaseDepositAmount
        Get
            Return Getter("BaseDepositAmount")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("BaseDepositAmount", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ActualDepositAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.ActualDepositAmount
        Get
            Return Getter("ActualDepositAmount")
        End Get
        Set(ByVal Value As Decimal)
            Me.Setter("ActualDepositAmount", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [BillToCustomer]() As API.CustomerInfo.ICustomer Implements API.AccountingInfo.IARReceipt.BillToCustomer
        Get
            Return Getter("BillToCustomer")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [PayorCustomer]() As API.CustomerInfo.ICustomer Implements API.AccountingInfo.IARReceipt.PayorCustomer
        Get
            Return Getter("PayorCustomer")
        End Get
    End Property

    ''' <summary>
    ''' Read-only outside the assembly. The value changes only when _OrderBalanceAmount is assigned
    ''' directly, and starts at zero.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [OrderBalanceAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.OrderBalanceAmount
        Get
            Return _OrderBalanceAmount
        End Get
    End Property

    ''' <summary>
    ''' Any Decimal is accepted here, including negative values.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [UnappliedAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.UnappliedAmount
        Get
            Return _UnappliedAmount
        End Get
        Set(ByVal Value As Decimal)
            _UnappliedAmount = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CurrencyCodeList]() As ICodeList Implements API.AccountingInfo.IARReceipt.CurrencyCodeList
        Get
            Return _CurrencyCodeList
        End Get
        Set(ByVal Value As ICodeList)
            _CurrencyCodeList = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [BatchInfo]() As API.AccountingInfo.IARBatch Implements API.AccountingInfo.IARReceipt.BatchInfo
        Get
            Return Getter("BatchInfo")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [ReceiptTypeCodeList]() As ICodeList Implements API.AccountingInfo.IARReceipt.ReceiptTypeCodeList
        Get
            Return _ReceiptTypeCodeList
        End Get
        Set(ByVal Value As ICodeList)
            _ReceiptTypeCodeList = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the other read-only flags and lists backed by Friend fields, this is False until
    ''' assembly code sets the field.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsCreditCardReceipt]() As Boolean Implements API.AccountingInfo.IARReceipt.IsCreditCardReceipt
        Get
            Return _IsCreditCardReceipt
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ReceiptDetails]() As Core.IReceiptDetails Implements API.AccountingInfo.IARReceipt.ReceiptDetails
        Get
            Return _ReceiptDetails
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsReceiptEditable]() As Boolean Implements API.AccountingInfo.IARReceipt.IsReceiptEditable
        Get
            Return _IsReceiptEditable
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ReceiptOrderlineInfo]() As API.AccountingInfo.IAROrderlineSummaryViewList Implements API.AccountingInfo.IARReceipt.ReceiptOrderlineInfo
        Get
            Return Getter("ReceiptOrderlineInfo")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ReceiptReversals]() As Core.IReceiptReversals Implements API.AccountingInfo.IARReceipt.ReceiptReversals
        Get
            Return _ReceiptReversals
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsReversible]() As Boolean Implements API.AccountingInfo.IARReceipt.IsReversible
        Get
            Return _IsReversible
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsChargeBack]() As Boolean Implements API.AccountingInfo.IARReceipt.IsChargeBack
        Get
            Return _IsChargeBack
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsPreSettled]() As Boolean Implements API.AccountingInfo.IARReceipt.IsPreSettled
        Get
            Return _IsPreSettled
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsRefundProcessed]() As Boolean Implements API.AccountingInfo.IARReceipt.IsRefundProcessed
        Get
            Return _IsRefundProcessed
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromSalesAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromSalesAmt
        Get
            Return _XferFromSalesAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromSalesAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromThisReceiptAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromThisReceiptAmt
        Get
            Return _XferFromThisReceiptAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromThisReceiptAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromOtherReceiptsAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromOtherReceiptsAmt
        Get
            Return _XferFromOtherReceiptsAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromOtherReceiptsAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromOrderBalanceAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromOrderBalanceAmt
        Get
            Return _XferFromOrderBalanceAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromOrderBalanceAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromAvailForTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromAvailForTransferAmt
        Get
            Return _XferFromAvailForTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromAvailForTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromTransferAmt
        Get
            Return _XferFromTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromBalanceAfterXferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromBalanceAfterXferAmt
        Get
            Return _XferFromBalanceAfterXferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromBalanceAfterXferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferTransferModeList]() As ICodeList Implements API.AccountingInfo.IARReceipt.XferTransferModeList
        Get
            Return _XferTransferModeList
        End Get
        Set(ByVal Value As ICodeList)
            _XferTransferModeList = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderNumberList]() As ICodeList Implements API.AccountingInfo.IARReceipt.XferOrderNumberList
        Get
            Return _XferOrderNumberList
        End Get
        Set(ByVal Value As ICodeList)
            _XferOrderNumberList = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferReceiptNumberList]() As ICodeList Implements API.AccountingInfo.IARReceipt.XferReceiptNumberList
        Get
            Return _XferReceiptNumberList
        End Get
        Set(ByVal Value As ICodeList)
            _XferReceiptNumberList = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderLineNumberFromList]() As ICodeList Implements API.AccountingInfo.IARReceipt.XferOrderLineNumberFromList
        Get
            Return _XferOrderLineNumberFromList
        End Get
        Set(ByVal Value As ICodeList)
            _XferOrderLineNumberFromList = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderLineNumberToList]() As ICodeList Implements API.AccountingInfo.IARReceipt.XferOrderLineNumberToList
        Get
            Return _XferOrderLineNumberToList
        End Get
        Set(ByVal Value As ICodeList)
            _XferOrderLineNumberToList = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToSalesAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToSalesAmt
        Get
            Return _XferToSalesAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToSalesAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToReceiptAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToReceiptAmt
        Get
            Return _XferToReceiptAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToReceiptAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToOrderBalanceAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToOrderBalanceAmt
        Get
            Return _XferToOrderBalanceAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToOrderBalanceAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToTransferAmt
        Get
            Return _XferToTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToBalanceAfterTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToBalanceAfterTransferAmt
        Get
            Return _XferToBalanceAfterTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToBalanceAfterTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderNumberFrom]() As String Implements API.AccountingInfo.IARReceipt.XferOrderNumberFrom
        Get
            Return _XferOrderNumberFrom
        End Get
        Set(ByVal Value As String)
            _XferOrderNumberFrom = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderLineNumberFrom]() As Integer Implements API.AccountingInfo.IARReceipt.XferOrderLineNumberFrom
        Get
            Return _XferOrderLineNumberFrom
        End Get
        Set(ByVal Value As Integer)
            _XferOrderLineNumberFrom = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderNumberTo]() As String Implements API.AccountingInfo.IARReceipt.XferOrderNumberTo
        Get
            Return _XferOrderNumberTo
        End Get
        Set(ByVal Value As String)
            _XferOrderNumberTo = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferOrderLineNumberTo]() As Integer Implements API.AccountingInfo.IARReceipt.XferOrderLineNumberTo
        Get
            Return _XferOrderLineNumberTo
        End Get
        Set(ByVal Value As Integer)
            _XferOrderLineNumberTo = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferPopulateFromOrder]() As Boolean Implements API.AccountingInfo.IARReceipt.XferPopulateFromOrder
        Get
            Return _XferPopulateFromOrder
        End Get
        Set(ByVal Value As Boolean)
            _XferPopulateFromOrder = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferPopulateToOrder]() As Boolean Implements API.AccountingInfo.IARReceipt.XferPopulateToOrder
        Get
            Return _XferPopulateToOrder
        End Get
        Set(ByVal Value As Boolean)
            _XferPopulateToOrder = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferTransferMode]() As String Implements API.AccountingInfo.IARReceipt.XferTransferMode
        Get
            Return _XferTransferMode
        End Get
        Set(ByVal Value As String)
            _XferTransferMode = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromShipToName]() As String Implements API.AccountingInfo.IARReceipt.XferFromShipToName
        Get
            Return _XferFromShipToName
        End Get
        Set(ByVal Value As String)
            _XferFromShipToName = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromBillToName]() As String Implements API.AccountingInfo.IARReceipt.XferFromBillToName
        Get
            Return _XferFromBillToName
        End Get
        Set(ByVal Value As String)
            _XferFromBillToName = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromProductDesc]() As String Implements API.AccountingInfo.IARReceipt.XferFromProductDesc
        Get
            Return _XferFromProductDesc
        End Get
        Set(ByVal Value As String)
            _XferFromProductDesc = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToProductDesc]() As String Implements API.AccountingInfo.IARReceipt.XferToProductDesc
        Get
            Return _XferToProductDesc
        End Get
        Set(ByVal Value As String)
            _XferToProductDesc = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToBillToName]() As String Implements API.AccountingInfo.IARReceipt.XferToBillToName
        Get
            Return _XferToBillToName
        End Get
        Set(ByVal Value As String)
            _XferToBillToName = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToShipToName]() As String Implements API.AccountingInfo.IARReceipt.XferToShipToName
        Get
            Return _XferToShipToName
        End Get
        Set(ByVal Value As String)
            _XferToShipToName = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToBillMasterCustomerId]() As String Implements API.AccountingInfo.IARReceipt.XferToBillMasterCustomerId
        Get
            Return _XferToBillMasterCustomerId
        End Get
        Set(ByVal Value As String)
            _XferToBillMasterCustomerId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToBillSubCustomerId]() As Integer Implements API.AccountingInfo.IARReceipt.XferToBillSubCustomerId
        Get
            Return _XferToBillSubCustomerId
        End Get
        Set(ByVal Value As Integer)
            _XferToBillSubCustomerId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToShipMasterCustomerId]() As String Implements API.AccountingInfo.IARReceipt.XferToShipMasterCustomerId
        Get
            Return _XferToShipMasterCustomerId
        End Get
        Set(ByVal Value As String)
            _XferToShipMasterCustomerId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToShipSubCustomerId]() As Integer Implements API.AccountingInfo.IARReceipt.XferToShipSubCustomerId
        Get
            Return _XferToShipSubCustomerId
        End Get
        Set(ByVal Value As Integer)
            _XferToShipSubCustomerId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PaymentAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.PaymentAmount
        Get
            Return _PaymentAmount
        End Get
        Set(ByVal Value As Decimal)
            _PaymentAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Kept only in a field, separate from CCReference, which goes through Setter. This class does
    ''' not keep the two in step.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [CCReferenceDecrypted]() As String Implements API.AccountingInfo.IARReceipt.CCReferenceDecrypted
        Get
            Return _CCReferenceDecrypted
        End Get
        Set(ByVal Value As String)
            _CCReferenceDecrypted = Value
        End Set
    End Property

    ''' <summary>
    ''' Read and written by name like the stored fields, unlike CCReferenceDecrypted and Cvv2Number,
    ''' which are fields only.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [PartialCCAccountNumber]() As String Implements API.AccountingInfo.IARReceipt.PartialCCAccountNumber
        Get
            Return Getter("PartialCCAccountNumber")
        End Get
        Set(ByVal Value As String)
            Setter("PartialCCAccountNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Held in a field only; this class never passes it to Setter.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [Cvv2Number]() As String Implements API.AccountingInfo.IARReceipt.Cvv2Number
        Get
            Return _Cvv2Number
        End Get
        Set(ByVal Value As String)
            _Cvv2Number = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCManualAuthorizationCode]() As String Implements API.AccountingInfo.IARReceipt.CCManualAuthorizationCode
        Get
            Return _CCManualAuthorizationCode
        End Get
        Set(ByVal Value As String)
            _CCManualAuthorizationCode = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToDeferredAmountNotCollected]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToDeferredAmountNotCollected
        Get
            Return _XferToDeferredAmountNotCollected
        End Get
        Set(ByVal Value As Decimal)
            _XferToDeferredAmountNotCollected = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsReceiptAlreadyTransferred]() As Boolean Implements API.AccountingInfo.IARReceipt.IsReceiptAlreadyTransferred
        Get
            Return _IsReceiptAlreadyTransferred
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ReceiptTypeInfo]() As API.AccountingInfo.IARReceiptType Implements API.AccountingInfo.IARReceipt.ReceiptTypeInfo
        Get
            Return Getter("ReceiptTypeInfo")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [BatchDetailInfo]() As API.AccountingInfo.IARBatchDetail Implements API.AccountingInfo.IARReceipt.BatchDetailInfo
        Get
            Return Getter("BatchDetailInfo")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [CreditCardReqAnswers]() As API.CreditCardInfo.ICreditCardReqAnswers Implements API.AccountingInfo.IARReceipt.CreditCardReqAnswers
        Get
            Return Getter("CreditCardReqAnswers")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [IPAddress]() As String Implements API.AccountingInfo.IARReceipt.IPAddress
        Get
            Return _IPAddress
        End Get
        Set(ByVal Value As String)
            _IPAddress = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PayorHasCreditCardOfRecord]() As Boolean Implements API.AccountingInfo.IARReceipt.PayorHasCreditCardOfRecord
        Get
            Return _PayorHasCreditCardOfRecord
        End Get
        Set(ByVal Value As Boolean)
            _PayorHasCreditCardOfRecord = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PayorCanMakeThisCreditCardOfRecord]() As Boolean Implements API.AccountingInfo.IARReceipt.PayorCanMakeThisCreditCardOfRecord
        Get
            Return _PayorCanMakeThisCreditCardOfRecord
        End Get
        Set(ByVal Value As Boolean)
            _PayorCanMakeThisCreditCardOfRecord = Value
        End Set
    End Property

    ''' <summary>
    ''' Bank account and routing numbers go through Setter. FederalTaxId, the driver's licence
    ''' values and BirthDate below are fields only.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [BankAccountNumber]() As String Implements API.AccountingInfo.IARReceipt.BankAccountNumber
        Get
            Return Getter("BankAccountNumber")
        End Get
        Set(value As String)
            Setter("BankAccountNumber", value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BankRoutingNumber]() As String Implements API.AccountingInfo.IARReceipt.BankRoutingNumber
        Get
            Return Getter("BankRoutingNumber")
        End Get
        Set(value As String)
            Setter("BankRoutingNumber", value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CheckTypeCode]() As Core.ICode Implements API.AccountingInfo.IARReceipt.CheckTypeCode
        Get
            Return Getter("CheckTypeCode")
        End Get
        Set(value As Core.ICode)
            Setter("CheckTypeCode", value)
        End Set
    End Property


    ''' <summary>
    ''' String representation of property CheckTypeCode
    ''' </summary>
    ''' <value></value>
    ''' <returns> String</returns>
    ''' <remarks> String</remarks>
    <BindableAttribute(True)>
    Public Property [CheckTypeCodeString]() As String
        Get
            Return Getter("CheckTypeCode", True)
        End Get
        Set(ByVal value As String)
            ' Same rule: CheckTypeCode must already hold a code object, because its List resolves
            ' the string.
            Me.CheckTypeCode = Me.CheckTypeCode.List(value).ToCodeObject
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [FederalTaxId]() As String Implements API.AccountingInfo.IARReceipt.FederalTaxId
        Get
            Return _FederalTaxId
        End Get
        Set(ByVal Value As String)
            _FederalTaxId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [DriversLicenseNumber]() As String Implements API.AccountingInfo.IARReceipt.DriversLicenseNumber
        Get
            Return _DriversLicenseNumber
        End Get
        Set(ByVal Value As String)
            _DriversLicenseNumber = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [DriversLicenseStateCode]() As String Implements API.AccountingInfo.IARReceipt.DriversLicenseStateCode
        Get
            Return _DriversLicenseStateCode
        End Get
        Set(ByVal Value As String)
            _DriversLicenseStateCode = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [BirthDate]() As Date Implements API.AccountingInfo.IARReceipt.BirthDate
        Get
            Return _BirthDate
        End Get
        Set(ByVal Value As Date)
            _BirthDate = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsEcheckReceipt]() As Boolean Implements API.AccountingInfo.IARReceipt.IsEcheckReceipt
        Get
            Return _IsEcheckReceipt
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToOrderCurrencyCode]() As String Implements API.AccountingInfo.IARReceipt.XferToOrderCurrencyCode
        Get
            Return _XferToOrderCurrencyCode
        End Get
        Set(ByVal Value As String)
            _XferToOrderCurrencyCode = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToOrderXrate]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToOrderXrate
        Get
            Return _XferToOrderXrate
        End Get
        Set(ByVal Value As Decimal)
            _XferToOrderXrate = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToOrderXrateDate]() As Date Implements API.AccountingInfo.IARReceipt.XferToOrderXrateDate
        Get
            Return _XferToOrderXrateDate
        End Get
        Set(ByVal Value As Date)
            _XferToOrderXrateDate = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromOrderXrateDate]() As Date Implements API.AccountingInfo.IARReceipt.XferFromOrderXrateDate
        Get
            Return _XferFromOrderXrateDate
        End Get
        Set(ByVal Value As Date)
            _XferFromOrderXrateDate = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromOrderXrate]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromOrderXrate
        Get
            Return _XferFromOrderXrate
        End Get
        Set(ByVal Value As Decimal)
            _XferFromOrderXrate = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromOrderCurrencyCode]() As String Implements API.AccountingInfo.IARReceipt.XferFromOrderCurrencyCode
        Get
            Return _XferFromOrderCurrencyCode
        End Get
        Set(ByVal Value As String)
            _XferFromOrderCurrencyCode = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferAmountInReceiptCurrency]() As Decimal Implements API.AccountingInfo.IARReceipt.XferAmountInReceiptCurrency
        Get
            Return _XferAmountInReceiptCurrency
        End Get
        Set(ByVal Value As Decimal)
            _XferAmountInReceiptCurrency = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PersonalIdentifier]() As String Implements API.AccountingInfo.IARReceipt.PersonalIdentifier
        Get
            Return _PersonalIdentifier
        End Get
        Set(ByVal Value As String)
            _PersonalIdentifier = Value
        End Set
    End Property

    ''' <summary>
    ''' Read-only list, Nothing until assembly code assigns _PersonalIdentifierList.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [PersonalIdentifierList]() As ICodeList Implements API.AccountingInfo.IARReceipt.PersonalIdentifierList
        Get
            Return _PersonalIdentifierList
        End Get
    End Property
    ''' <summary>
    ''' Read and written by name like the other stored fields, even though it sits among the
    ''' field-backed working values.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [OriginalReceiptNumber]() As Long Implements API.AccountingInfo.IARReceipt.OriginalReceiptNumber
        Get
            Return Getter("OriginalReceiptNumber")
        End Get
        Set(ByVal Value As Long)
            Setter("OriginalReceiptNumber", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [SessionID]() As String Implements API.AccountingInfo.IARReceipt.SessionID
        Get
            Return _SessionID
        End Get
        Set(value As String)
            _SessionID = value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CustomerCreditCardProfileId]() As Long Implements API.AccountingInfo.IARReceipt.CustomerCreditCardProfileId
        Get
            Return _CustomerCreditCardProfileId
        End Get
        Set(ByVal Value As Long)
            _CustomerCreditCardProfileId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ReceiptChargedbackFlag]() As Boolean Implements API.AccountingInfo.IARReceipt.ReceiptChargedbackFlag
        Get
            Return _ReceiptChargedbackFlag
        End Get
    End Property


    <BindableAttribute(True)>
    Public Overridable Property [XferFromDeferredCCAmount]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromDeferredCCAmount
        Get
            Return _XferFromDeferredCCAmount
        End Get
        Set(ByVal Value As Decimal)
            _XferFromDeferredCCAmount = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromOtherReceiptsDeferredCCAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromOtherReceiptsDeferredCCAmt
        Get
            Return _XferFromOtherReceiptsDeferredCCAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromOtherReceiptsDeferredCCAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromDeferredCCAvailForTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromDeferredCCAvailForTransferAmt
        Get
            Return _XferFromDeferredCCAvailForTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromDeferredCCAvailForTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferFromDeferredCCTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferFromDeferredCCTransferAmt
        Get
            Return _XferFromDeferredCCTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferFromDeferredCCTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToDeferredCCReceiptAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToDeferredCCReceiptAmt
        Get
            Return _XferToDeferredCCReceiptAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToDeferredCCReceiptAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [XferToDeferredCCTransferAmt]() As Decimal Implements API.AccountingInfo.IARReceipt.XferToDeferredCCTransferAmt
        Get
            Return _XferToDeferredCCTransferAmt
        End Get
        Set(ByVal Value As Decimal)
            _XferToDeferredCCTransferAmt = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [ReceiptTypeDescription]() As String Implements API.AccountingInfo.IARReceipt.ReceiptTypeDescription
        Get
            Return _ReceiptTypeDescription
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [PayorChangeHistory]() As API.OrderInfo.IOrderPayorAudits Implements API.AccountingInfo.IARReceipt.PayorChangeHistory
        Get
            Return Getter("PayorChangeHistory")
        End Get
    End Property

    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [CanViewPayorChangeHistory]() As Boolean Implements API.AccountingInfo.IARReceipt.CanViewPayorChangeHistory
        Get
            Return _CanViewPayorChangeHistory
        End Get
    End Property
    <BindableAttribute(True)>
    Public Overridable Property PreviousAuthorizationId() As Long Implements API.AccountingInfo.IARReceipt.PreviousAuthorizationId
        Get
            Return _PreviousAuthorizationId
        End Get
        Set(value As Long)
            _PreviousAuthorizationId = value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PhoneNumber]() As String Implements API.AccountingInfo.IARReceipt.PhoneNumber
        Get
            Return _PhoneNumber
        End Get
        Set(ByVal Value As String)
            _PhoneNumber = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [EmailAddress]() As String Implements API.AccountingInfo.IARReceipt.EmailAddress
        Get
            Return _EmailAddress
        End Get
        Set(ByVal value As String)
            _EmailAddress = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only and Nothing until assembly code assigns _VantivCheckTypeList.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [VantivCheckTypeList]() As ICodeList Implements API.AccountingInfo.IARReceipt.VantivCheckTypeList
        Get
            Return _VantivCheckTypeList
        End Get
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [CCBillingDescription]() As String Implements API.AccountingInfo.IARReceipt.CCBillingDescription
        Get
            Return Getter("CCBillingDescription")
        End Get
        Set(ByVal Value As String)
            Setter("CCBillingDescription", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCPhoneBillingDescription]() As String Implements API.AccountingInfo.IARReceipt.CCPhoneBillingDescription
        Get
            Return Getter("CCPhoneBillingDescription")
        End Get
        Set(ByVal Value As String)
            Setter("CCPhoneBillingDescription", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCURLBillingDescription]() As String Implements API.AccountingInfo.IARReceipt.CCURLBillingDescription
        Get
            Return Getter("CCURLBillingDescription")
        End Get
        Set(ByVal Value As String)
            Setter("CCURLBillingDescription", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [CCCityBillingDescription]() As String Implements API.AccountingInfo.IARReceipt.CCCityBillingDescription
        Get
            Return Getter("CCCityBillingDescription")
        End Get
        Set(ByVal Value As String)
            Setter("CCCityBillingDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' TotalDepositTax and TotalDeferredTax implement no IARReceipt member. Code that holds only
    ''' the interface cannot reach them, yet they are still named in PropertyDescriptors.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [TotalDepositTax]() As Decimal
        Get
            Return Getter("TotalDepositTax")
        End Get
        Set(ByVal Value As Decimal)
            Setter("TotalDepositTax", Value)
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [TotalDeferredTax]() As Decimal
        Get
            Return Getter("TotalDeferredTax")
        End Get
        Set(ByVal Value As Decimal)
            Setter("TotalDeferredTax", Value)
        End Set
    End Property
    ''' <summary>
    ''' The Implements clause spells the member name in different case, and VB matches it
    ''' case-insensitively.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable ReadOnly Property [IsPayPalReceipt]() As Boolean Implements API.AccountingInfo.IARReceipt.isPayPalReceipt
        Get
            Return _IsPayPalReceipt
        End Get
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [PaypalTransactionId]() As String Implements API.AccountingInfo.IARReceipt.PaypalTransactionId
        Get
            Return Getter("PaypalTransactionId")
        End Get
        Set(ByVal Value As String)
            Setter("PaypalTransactionId", Value)
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Stored value, read and written by name. It is named last in PropertyDescriptors.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [AuthorizationRecyclingEndDate]() As Date Implements API.AccountingInfo.IARReceipt.AuthorizationRecyclingEndDate
        Get
            Return Getter("AuthorizationRecyclingEndDate")
        End Get
        Set(ByVal Value As Date)
            Setter("AuthorizationRecyclingEndDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' IArReceipt and IARReceipt are the same interface, because VB matches identifiers
    ''' case-insensitively. The same applies to PayPalToken matching PaypalToken.
    ''' </summary>
    <BindableAttribute(True)>
    Public Overridable Property [PaypalPayorId]() As String Implements API.AccountingInfo.IArReceipt.PaypalPayorId
        Get
            Return _PaypalPayorId
        End Get
        Set(ByVal Value As String)
            _PaypalPayorId = Value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [PaypalToken]() As String Implements API.AccountingInfo.IArReceipt.PayPalToken
        Get
            Return _PaypalToken
        End Get
        Set(ByVal Value As String)
            _PaypalToken = Value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [AutoRenewToCCFlag] As Boolean Implements API.AccountingInfo.IARReceipt.AutoRenewToCCFlag
        Get
            Return Me._AutoRenewToCCFlag
        End Get
        Set(value As Boolean)
            Me._AutoRenewToCCFlag = value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [OrderNumberAndLinesForAutoRenew] As List(Of Tuple(Of String, Integer)) Implements API.AccountingInfo.IARReceipt.OrderNumberAndLinesForAutoRenew
        Get
            Return Me._OrderNumberAndLinesForAutoRenew
        End Get
        Set(value As List(Of Tuple(Of String, Integer)))
            ' Stores the caller's list reference without copying it. Later changes the caller
            ' makes to that list show up through this property.
            Me._OrderNumberAndLinesForAutoRenew = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [ShowCreditCardActivitiesGroup] As Boolean Implements API.AccountingInfo.IARReceipt.ShowCreditCardActivitiesGroup
        Get
            Return Me._ShowCreditCardActivitiesGroup
        End Get
        Set(value As Boolean)
            Me._ShowCreditCardActivitiesGroup = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [ShowAuthorizeCreditCardTask] As Boolean Implements API.AccountingInfo.IARReceipt.ShowAuthorizeCreditCardTask
        Get
            Return Me._ShowAuthorizeCreditCardTask
        End Get
        Set(value As Boolean)
            Me._ShowAuthorizeCreditCardTask = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [POSTrackData] As String Implements API.AccountingInfo.IARReceipt.POSTrackData
        Get
            Return Me._POSTrackData
        End Get
        Set(value As String)
            Me._POSTrackData = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [POSCapability] As String Implements API.AccountingInfo.IARReceipt.POSCapability
        Get
            Return Me._POSCapability
        End Get
        Set(value As String)
            Me._POSCapability = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [POSEntryMode] As String Implements API.AccountingInfo.IARReceipt.POSEntryMode
        Get
            Return Me._POSEntryMode
        End Get
        Set(value As String)
            Me._POSEntryMode = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [POSCardholderID] As String Implements API.AccountingInfo.IARReceipt.POSCardholderID
        Get
            Return Me._POSCardholderID
        End Get
        Set(value As String)
            Me._POSCardholderID = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [POSTerminalID] As String Implements API.AccountingInfo.IARReceipt.POSTerminalID
        Get
            Return Me._POSTerminalID
        End Get
        Set(value As String)
            Me._POSTerminalID = value
        End Set
    End Property

    <BindableAttribute(True)>
    Public Overridable Property [POSIsKiosk] As Boolean Implements API.AccountingInfo.IARReceipt.POSIsKiosk
        Get
            Return Me._POSIsKiosk
        End Get
        Set(value As Boolean)
            Me._POSIsKiosk = value
        End Set
    End Property
    <BindableAttribute(True)>
    Public Overridable Property [AddCCToOrderLine] As Boolean Implements API.AccountingInfo.IARReceipt.AddCCToOrderLine
        Get
            Return Me._AddCCToOrderLine
        End Get
        Set(value As Boolean)
            Me._AddCCToOrderLine = value
        End Set
    End Property

    ''' <summary>
    ''' Adds a line to the list of lines to pay with a receipt
    ''' </summary>
    ''' <param name="OrderNumber">The Order Number ot add</param>
    ''' <param name="OrderLineNumber">The Order Line Number ot add</param>
    ''' <returns>True if successode, false if not.  Checj the Validation Catagories if failure</returns>
    ''' <remarks></remarks>
    Public Overridable Function AddOrderLineToPayWithReceipt(OrderNumber As String, OrderLineNumber As Integer) As Boolean Implements API.AccountingInfo.IARReceipt.AddOrderLineToPayWithReceipt
        ' Every business method from here down only throws NotImplementedException. A derived
        ' class must override it, and calling it on an ARReceipt that has not been overridden
        ' fails at runtime.
        Throw New NotImplementedException(" AddOrderLineToPayWithReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Tranfers Writeoffs between orders
    ''' </summary>
    ''' <param name="FromOrderNumber">The Order Number to change the WriteOff from</param>
    ''' <param name="ToOrderNumber">The Order Number to change the payor to</param>
    ''' <returns>True if succesfull, Valiate the Validation collection if not</returns>
    Public Overridable Function CreateReceiptTransferOrderToOrder(FromOrderNumber As String, ToOrderNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.CreateReceiptTransferOrderToOrder
        Throw New NotImplementedException(" CreateReceiptTransferOrderToOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Tranfers a theReceipt from one order to another
    ''' </summary>
    ''' <param name="PayorMasterCustomer">The Master Customer Id of the new Payor to charge</param>
    ''' <param name="PayorSubCustomer">The Sub Customer Id of the new Payor to charge</param>
    ''' <param name="FromOrderNumber">The Order Number to change the payor from</param>
    ''' <param name="ToOrderNumber">The Order Number to change the payor to</param>
    ''' <returns>True if succesfull, Valiate the Validation collection if not</returns>
    ''' <remarks></remarks>
    Public Overridable Function CreateReceiptTransferChangePayor(PayorMasterCustomer As String, PayorSubCustomer As Integer, FromOrderNumber As String, ToOrderNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.CreateReceiptTransferChangePayor
        Throw New NotImplementedException(" CreateReceiptTransferChangePayor is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Tranfers funds from one orderline to another
    ''' </summary>
    ''' <param name="FromOrderNumber">The order number to transfer funds from</param>
    ''' <param name="FromOrderLineNumber">Teh order line to transfer funds from</param>
    ''' <param name="ToOrderNumber">The order number to transfer funds to</param>
    ''' <param name="ToOrderLineNumber">The order line number to transfer funds to</param>
    ''' <param name="Amount">Optional amount to transfer, if supplied the transfer code will use it as the amount across</param>
    ''' <returns>True if successfull, validation catagoroes if not</returns>
    ''' <remarks></remarks>
    Public Overridable Function CreateReceiptTransferLineLevel(FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer, Optional Amount As Decimal = 0) As Boolean Implements API.AccountingInfo.IARReceipt.CreateReceiptTransferLineLevel
        ' As with every VB optional parameter, the default Amount of 0 is compiled into each call
        ' site. Changing it means rebuilding the callers.
        Throw New NotImplementedException(" CreateReceiptTransferLineLevel is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Reverses a receipt to a given transaction date
    ''' </summary>
    ''' <param name="TransactionDate"> the transaction date to reverse the receipt</param>
    ''' <param name="Comments">Used as the comments for the transactions</param>
    ''' <returns>An empty string if succesful, the error info if failed</returns>
    ''' <remarks></remarks>
    Public Overridable Function ReverseReceiptAndSave(TransactionDate As Date, Comments As String) As String Implements API.AccountingInfo.IARReceipt.ReverseReceiptAndSave
        Throw New NotImplementedException(" ReverseReceiptAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Tranfers funds from one orderline to another
    ''' </summary>
    ''' <param name="FromOrderNumber">The order number to transfer funds from</param>
    ''' <param name="FromOrderLineNumber">Teh order line to transfer funds from</param>
    ''' <param name="ToOrderNumber">The order number to transfer funds to</param>
    ''' <param name="ToOrderLineNumber">The order line number to transfer funds to</param>
    ''' <param name="UseAdjustmentBatch">Indicates if the Adjustment Batch should be used for the transfer </param>
    ''' <param name="Amount">Optional amount to transfer, if supplied the transfer code will use it as the amount across</param>
    ''' <returns>True if successfull, validation catagoroes if not</returns>
    ''' <remarks></remarks>
    Public Overridable Function CreateReceiptTransferLineLevel(FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer, UseAdjustmentBatch As Boolean, Optional Amount As Decimal = 0) As Boolean Implements API.AccountingInfo.IARReceipt.CreateReceiptTransferLineLevel
        ' Overload with UseAdjustmentBatch. Both overloads implement the same interface member
        ' name, so each keeps its own Implements clause matching its signature.
        Throw New NotImplementedException(" CreateReceiptTransferLineLevel is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Returns the credit card of record (as per the ARReceipt.PayorCustomer.CreditCardOfRecord method)
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function RetrieveCreditCardOfRecord() As String Implements API.AccountingInfo.IARReceipt.RetrieveCreditCardOfRecord
        Throw New NotImplementedException(" RetrieveCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub DefaultReceiptTypeIfCreditCardExists() Implements API.AccountingInfo.IARReceipt.DefaultReceiptTypeIfCreditCardExists
        Throw New NotImplementedException(" DefaultReceiptTypeIfCreditCardExists is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Adds An open order
    ''' </summary>
    ''' <param name="OrderNumber">Order Number of Open Order to add</param>
    ''' <returns>True if successfull, else validate the Validations</returns>
    Public Overridable Function ShowOpenOrder(OrderNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrder
        Throw New NotImplementedException(" ShowOpenOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Applies cash to a specific Order/OrderLine combination of on the uappled amount
    ''' </summary>
    ''' <param name="Amount">The amount to apply</param>
    ''' <param name="OrderNumber">Optonaly an order number</param>
    ''' <param name="OrderLineNumber">Optonaly an orderLine number</param>
    ''' <param name="ProcessOverPayment">Optionally, proces over payment after applying cash</param>
    ''' <returns>Amounted applied</returns>
    Public Overridable Function ApplyCash(Amount As Decimal, Optional OrderNumber As String = Nothing, Optional OrderLineNumber As Integer = 0, Optional ProcessOverPayment As Boolean = False) As Decimal Implements API.AccountingInfo.IARReceipt.ApplyCash
        Throw New NotImplementedException(" ApplyCash is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Adds All open orders for the Master Customer Id/ Sub Customer Id combination in thereceipt move the OrderPayorInfo Tab
    ''' </summary>
    Public Overridable Function ShowOpenOrders() As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrders
        Throw New NotImplementedException(" ShowOpenOrders is not implemeted in the generated layer.  Please use the base layer method.")
    End Function
    ''' <summary>
    ''' Tranfers funds from one orderline to receipt for a given invoice
    ''' </summary>
    ''' <param name="InvoiceNumber">The invoice number of the order to transfer funds from</param>
    ''' <returns>True if successfull, validation catagories if not</returns>
    ''' <remarks></remarks>
    Public Overridable Function ShowOpenOrderByInvoice(InvoiceNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrderByInvoice
        Throw New NotImplementedException(" ShowOpenOrderByInvoice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Populates the receipiet for for the order balance + return material processing.
    ''' </summary>
    Public Overridable Function CreateRapidReceiptForOrder(OrderNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.CreateRapidReceiptForOrder
        Throw New NotImplementedException(" CreateRapidReceiptForOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Populates  the receipient for the invoice balance.
    ''' </summary>
    Public Overridable Function CreateRapidReceiptForInvoice(InvoiceNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.CreateRapidReceiptForInvoice
        Throw New NotImplementedException(" CreateRapidReceiptForInvoice is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Tranfers a theReceipt from one order to another
    ''' </summary>
    ''' <param name="PayorMasterCustomer">The Master Customer Id of the new Payor to charge</param>
    ''' <param name="PayorSubCustomer">The Sub Customer Id of the new Payor to charge</param>
    ''' <param name="FromOrderNumber">The Order Number to change the payor from</param>
    ''' <param name="FromOrderLineNumber">The Order line Number to change the payor from</param>
    ''' <param name="ToOrderNumber">The Order Number to change the payor to</param>
    ''' <param name="ToOrderLineNumber">The Order line Number to change the payor to</param>
    ''' <returns>True if succesfull, Valiate the Validation collection if not</returns>
    ''' <remarks></remarks>
    Public Overridable Function CreateLineReceiptTransferChangePayor(PayorMasterCustomer As String, PayorSubCustomer As Integer, FromOrderNumber As String, FromOrderLineNumber As Integer, ToOrderNumber As String, ToOrderLineNumber As Integer) As Boolean Implements API.AccountingInfo.IARReceipt.CreateLineReceiptTransferChangePayor
        Throw New NotImplementedException(" CreateLineReceiptTransferChangePayor is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    '''Tranfers the funds for a line of a payment made for another order to another other order.
    ''' </summary>
    ''' <param name="FromOrderNumber">The order number to transfer funds from</param>
    ''' <param name="FromOrderLineNumber">The order line to transfer funds from</param>
    ''' <returns>True if successfull, validation catagoroes if not</returns>
    ''' <remarks></remarks>
    Public Overridable Function CreateReceiptTransferUnappliedReceipt(FromOrderNumber As String, Optional FromOrderLineNumber As Integer = 0) As Boolean Implements API.AccountingInfo.IARReceipt.CreateReceiptTransferUnappliedReceipt
        Throw New NotImplementedException(" CreateReceiptTransferUnappliedReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Authorizes a credit card and (optionally) returns the Authorization via a Validation Issue
    ''' </summary>
    ''' <returns>True when authorization succeeded, else false.</returns>
    ''' <remarks></remarks>
    Public Overridable Function AuthorizeCreditCard(addAuthorizationOrRejectionValidationIssue As Boolean) As Boolean Implements API.AccountingInfo.IARReceipt.AuthorizeCreditCard
        Throw New NotImplementedException(" AuthorizeCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Saves the rceipts CCReference payor's CreditCardReference after encrypting it
    ''' </summary>
    Public Overridable Function SaveCreditCardOfRecord() As String Implements API.AccountingInfo.IARReceipt.SaveCreditCardOfRecord
        Throw New NotImplementedException(" SaveCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Authorizes a credit card and (optionally) returns the Authorization via a Validation Issue
    ''' </summary>
    ''' <returns>True when authorization succeeded, else false.</returns>
    ''' <param name="addAuthorizationOrRejectionValidationIssue">Determines if just the authorization allowing the authorization info
    ''' on a saved receipt as still editted.  When authorizing prior to save this value can
    ''' be set to True as the data should no longer be edittable.  When using SaveandAuthorization method,
    ''' this value should be set to false as these transactions will no lnger be editted so tehre is no point
    ''' in adding the addition information.</param>
    ''' <remarks></remarks>
    Public Overridable Function AuthorizeCreditCardAndSave(addAuthorizationOrRejectionValidationIssue As Boolean) As Boolean Implements API.AccountingInfo.IARReceipt.AuthorizeCreditCardAndSave
        Throw New NotImplementedException(" AuthorizeCreditCardAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function PreValidateCreditCardReceipt() As String Implements API.AccountingInfo.IARReceipt.PreValidateCreditCardReceipt
        Throw New NotImplementedException(" PreValidateCreditCardReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsReversalDateValid(ReversalDate As Date) As Boolean Implements API.AccountingInfo.IArReceipt.IsReversalDateValid
        Throw New NotImplementedException(" IsReversalDateValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function IsTransferDateValid() As Boolean Implements API.AccountingInfo.IARReceipt.IsTransferDateValid
        Throw New NotImplementedException(" IsTransferDateValid is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ShowOrder(OrderNumber As String) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOrder
        Throw New NotImplementedException(" ShowOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function InitializeReceiptDetails() As Boolean Implements API.AccountingInfo.IARReceipt.InitializeReceiptDetails
        Throw New NotImplementedException(" InitializeReceiptDetails is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function AuthorizeCreditCard() As Boolean Implements API.AccountingInfo.IARReceipt.AuthorizeCreditCard
        Throw New NotImplementedException(" AuthorizeCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function AuthorizeCreditCardAndSave() As Boolean Implements API.AccountingInfo.IARReceipt.AuthorizeCreditCardAndSave
        Throw New NotImplementedException(" AuthorizeCreditCardAndSave is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function InitializeFarTxns() As Boolean Implements API.AccountingInfo.IARReceipt.InitializeFarTxns
        Throw New NotImplementedException(" InitializeFarTxns is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub DefaultReceiptCurrencyCode(CurrencyCode As String) Implements API.AccountingInfo.IARReceipt.DefaultReceiptCurrencyCode
        Throw New NotImplementedException(" DefaultReceiptCurrencyCode is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Function PreValidateCreditAndAuthorize() As Boolean Implements API.AccountingInfo.IARReceipt.PreValidateCreditAndAuthorize
        Throw New NotImplementedException(" PreValidateCreditAndAuthorize is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ShowOpenOrder(OrderMaster As API.OrderInfo.IOrderMaster, RefreshTxns As Boolean) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrder
        Throw New NotImplementedException(" ShowOpenOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Three overloads of AddOrderLineToPayWithReceipt take a number and line, a detail object, or
    ''' an array of tuples. All three implement the one interface name.
    ''' </summary>
    Public Overridable Function AddOrderLineToPayWithReceipt(oDetail As API.OrderInfo.IOrderDetail) As Boolean Implements API.AccountingInfo.IARReceipt.AddOrderLineToPayWithReceipt
        Throw New NotImplementedException(" AddOrderLineToPayWithReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function AddOrderLineToPayWithReceipt(OrderNumberAndLines() As Tuple(Of String, Integer)) As Boolean Implements API.AccountingInfo.IARReceipt.AddOrderLineToPayWithReceipt
        Throw New NotImplementedException(" AddOrderLineToPayWithReceipt is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ShowOpenOrder(OrderNumber As String, ShowZeroDollorLines As Boolean) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrder
        Throw New NotImplementedException(" ShowOpenOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ShowOpenOrder(OrderMaster As API.OrderInfo.IOrderMaster, RefreshTxns As Boolean, ShowZeroDollorLines As Boolean) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrder
        Throw New NotImplementedException(" ShowOpenOrder is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function ShowOpenOrders(ShowZeroDollorOrderLines As Boolean) As Boolean Implements API.AccountingInfo.IARReceipt.ShowOpenOrders
        Throw New NotImplementedException(" ShowOpenOrders is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub RemoveUnpaidRows() Implements API.AccountingInfo.IARReceipt.RemoveUnpaidRows
        Throw New NotImplementedException(" RemoveUnpaidRows is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Function RetrieveCreditCardOfRecord(CustomerCreditCardProfileId As Long) As String Implements API.AccountingInfo.IArReceipt.RetrieveCreditCardOfRecord
        Throw New NotImplementedException(" RetrieveCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetSavedCreditCards() As API.CustomerInfo.ICustomerOrderBatchDetailCreditCardViewList Implements API.AccountingInfo.IArReceipt.GetSavedCreditCards
        Throw New NotImplementedException(" GetSavedCreditCards is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Third overload of RetrieveCreditCardOfRecord. The parameter list alone tells the overloads
    ''' apart.
    ''' </summary>
    Public Overridable Function RetrieveCreditCardOfRecord(CustomerCreditCardProfileId As Long, ReceiptTypeCode As String, ForceReceiptTypeChange As Boolean) As String Implements API.AccountingInfo.IArReceipt.RetrieveCreditCardOfRecord
        Throw New NotImplementedException(" RetrieveCreditCardOfRecord is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Sub FillCCBillingDescription() Implements API.AccountingInfo.IARReceipt.FillCCBillingDescription
        Throw New NotImplementedException(" FillCCBillingDescription is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    Public Overridable Function GetCardNumberFromTrackData(TrackData As String) As String Implements API.AccountingInfo.IARReceipt.GetCardNumberFromTrackData
        Throw New NotImplementedException(" GetCardNumberFromTrackData is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Used to provide a sorting order for the property lists and sets the property sort order to match the order listed below.
    ''' </summary>
    ''' <returns>A page sorted PropertyDescriptorCollection</returns>
    ''' <remarks>This function is referenced by the type conveter (if any) that was assigned to this class.</remarks>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' Shared, so a type converter can call it without an instance. The name array is rebuilt
        ' on every call.
        Dim properties As PropertyDescriptorCollection
        ' The 62 is the last index, not the count, so VB allocates 63 slots (0 through 62). Adding
        ' a name means raising this bound by one; otherwise an assignment to index 63 throws
        ' IndexOutOfRangeException.
        Dim propertyNames(62) As String
        Dim propertyAttributes(0) As System.Attribute
        ' Sort matches these strings against descriptor names exactly. Renaming a property means
        ' editing its entry here too, or it drops back into the alphabetical tail.
        propertyNames(0) = "ReceiptNumber"
        propertyNames(1) = "OrganizationId"
        propertyNames(2) = "OrganizationUnitId"
        propertyNames(3) = "Batch"
        propertyNames(4) = "ReceiptTypeCode"
        propertyNames(5) = "CurrencyCode"
        propertyNames(6) = "Application"
        propertyNames(7) = "MasterCustomerId"
        propertyNames(8) = "SubCustomerId"
        propertyNames(9) = "BillMasterCustomerId"
        propertyNames(10) = "BillSubCustomerId"
        propertyNames(11) = "ReceiptDate"
        propertyNames(12) = "ReceiptStatusCode"
        propertyNames(13) = "ReceiptStatusDate"
        propertyNames(14) = "PostedFlag"
        propertyNames(15) = "BaseAmount"
        propertyNames(16) = "ActualAmount"
        propertyNames(17) = "Xrate"
        propertyNames(18) = "XrateDate"
        propertyNames(19) = "ReceiptReference"
        propertyNames(20) = "POReference"
        propertyNames(21) = "CheckReference"
        propertyNames(22) = "CCReference"
        propertyNames(23) = "CCExpirationDate"
        propertyNames(24) = "CCName"
        propertyNames(25) = "CCAddress1"
        propertyNames(26) = "CCCity"
        propertyNames(27) = "CCState"
        propertyNames(28) = "CCPostalCode"
        propertyNames(29) = "CCCountryCode"
        propertyNames(30) = "CCAuthorization"
        propertyNames(31) = "CCManualAuthFlag"
        propertyNames(32) = "CCRejectReason"
        propertyNames(33) = "CCBatch"
        propertyNames(34) = "CCIssuerNumber"
        propertyNames(35) = "CCStartDate"
        propertyNames(36) = "CCSettlementNumber"
        propertyNames(37) = "CCTransactionId"
        propertyNames(38) = "Comments"
        propertyNames(39) = "AddedBy"
        propertyNames(40) = "AddedOn"
        propertyNames(41) = "ChangedBy"
        propertyNames(42) = "ChangedOn"
        propertyNames(43) = "ConcurrencyId"
        propertyNames(44) = "DeferredCCAuthExpDate"
        propertyNames(45) = "CreditCardFlag"
        propertyNames(46) = "BaseDeferredAmount"
        propertyNames(47) = "ActualDeferredAmount"
        propertyNames(48) = "BaseDepositAmount"
        propertyNames(49) = "ActualDepositAmount"
        propertyNames(50) = "PartialCCAccountNumber"
        propertyNames(51) = "BankAccountNumber"
        propertyNames(52) = "BankRoutingNumber"
        propertyNames(53) = "CheckTypeCode"
        propertyNames(54) = "OriginalReceiptNumber"
        propertyNames(55) = "CCBillingDescription"
        propertyNames(56) = "CCPhoneBillingDescription"
        propertyNames(57) = "CCURLBillingDescription"
        propertyNames(58) = "CCCityBillingDescription"
        propertyNames(59) = "TotalDepositTax"
        propertyNames(60) = "TotalDeferredTax"
        propertyNames(61) = "PaypalTransactionId"
        propertyNames(62) = "AuthorizationRecyclingEndDate"

        ' The only filter attribute is BindableAttribute(True).
        propertyAttributes(0) = New BindableAttribute(True)
        ' Descriptors are looked up on the type that GetAPITypeForInterface gives for IARReceipt,
        ' not on GetType(ARReceipt). The attribute array is passed along as the filter.
        properties = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(API.AccountingInfo.IARReceipt)), propertyAttributes)
        ' PropertyDescriptorCollection.Sort(String()) returns a new collection. The properties
        ' named above come first, in the order listed, and any others come after them in the
        ' default alphabetical order. A property left off the list still appears, just after these
        ' 63.
        Return properties.Sort(propertyNames)
    End Function

End Class
End Namespace
