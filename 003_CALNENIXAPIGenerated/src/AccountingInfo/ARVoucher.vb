' Represents an accounts-receivable voucher as a serializable business object that exposes
' IARVoucher. Most properties read and write named fields through the inherited Getter and Setter,
' so their state lives in the base object. A second group of auto-implemented properties (balance,
' order details, settlement and POS flags) keeps its values in backing fields on the instance
' only. Each code-valued field has a paired string property that resolves text through the current
' code object's list. PropertyDescriptors publishes the bindable properties in a fixed order, and
' both credit card authorization methods throw here, so any working authorization comes from an
' overriding class.
Option Strict Off
Option Explicit On

Imports System.Data
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.API.AccountingInfo
Imports CALNENIX.API.CreditCardInfo
Imports CALNENIX.API.ApplicationInfo

Namespace AccountingInfo


'************************************
' Begin Class Definition for ARVoucher
'************************************
<Serializable(), System.ComponentModel.Description("AR Voucher")> _
Public Class ARVoucher
    Inherits BusinessObject
    Implements IARVoucher


#Region "Public Instance Interface Implementations"


    ''' <summary>
    ''' Parameterless constructor; every constructor here only forwards to BusinessObject, so any
    ''' setup of fields, schema or container happens in the base.
    ''' </summary>
    Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Binds the new voucher to the collection the caller supplies, passed to the base unchanged.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.new(Container)
    End Sub
    ''' <summary>
    ''' Builds the voucher over a DataRow the caller already holds, together with its owning
    ''' collection; both go straight to the base.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.new(Container, Row)
    End Sub

    ''' <summary>
    ''' Creates the voucher from a schema object instead of a container, again forwarded unchanged.
    ''' </summary>
    Public Sub New(ByVal Schema As ISchema)
        MyBase.New(Schema)
    End Sub

    ''' <summary>
    ''' This signature is the one .NET deserialization calls for types with custom serialization, so
    ''' together with the Serializable attribute it lets a voucher be rebuilt from a stream;
    ''' removing it would break deserialization if the base serializes itself that way.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    'This method is available in the base class and can be overriden,
    'however, it's not available in the interface by default unless
    'this is overriden in this class.
    Public Overrides ReadOnly Property ContainerType() As System.Type Implements IARVoucher.ContainerType
        Get
            ' Returns the type object of the collection class in the Generated namespace, not an
            ' instance; a derived class can override again to report another collection type.
            ContainerType = GetType(CALNENIX.API.Generated.AccountingInfo.ARVouchers)
        End Get
    End Property

#End Region

#Region " Auto-Implemented Public Instance Variables "

    '******************************************************
    'Property #Voucher Number
    'Multiplicity[0,1]  DataType[long]<long>
    '******************************************************
    Public Overridable Property VoucherNumber() As Long Implements IARVoucher.VoucherNumber
        Get
            ' With Option Strict Off, these getters assign Getter's result to the typed property
            ' without a cast, so a stored value of the wrong type fails at run time, not at
            ' compile time. The field name is a plain string, so a misspelling also compiles.
            VoucherNumber = Getter("VoucherNumber")
        End Get
        Set(ByVal Value As Long)
            Setter("VoucherNumber", Value)
        End Set
    End Property

    '******************************************************
    'Property #Organization Id
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property OrganizationId() As String Implements IARVoucher.OrganizationId
        Get
            OrganizationId = Getter("OrganizationId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    '******************************************************
    'Property #Organization Unit Id
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property OrganizationUnitId() As String Implements IARVoucher.OrganizationUnitId
        Get
            OrganizationUnitId = Getter("OrganizationUnitId")
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    '******************************************************
    'Property #Master Customer ID
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property MasterCustomerId() As String Implements IARVoucher.MasterCustomerId
        Get
            MasterCustomerId = Getter("MasterCustomerId")
        End Get
        Set(ByVal Value As String)
            Setter("MasterCustomerId", Value)
        End Set
    End Property

    '******************************************************
    'Property #Sub-Customer Id
    'Multiplicity[0,1]  DataType[int]<integer>
    '******************************************************
    Public Overridable Property SubCustomerId() As Integer Implements IARVoucher.SubCustomerId
        Get
            ' The result is converted implicitly to Integer; a stored value outside the Integer
            ' range would raise an overflow on conversion rather than be truncated.
            SubCustomerId = Getter("SubCustomerId")
        End Get
        Set(ByVal Value As Integer)
            Setter("SubCustomerId", Value)
        End Set
    End Property

    '******************************************************
    'Property #Transaction Date
    'Multiplicity[1,1]  DataType[smalldatetime]<date>
    '******************************************************
    Public Overridable Property TransactionDate() As Date Implements IARVoucher.TransactionDate
        Get
            TransactionDate = Getter("TransactionDate")
        End Get
        Set(ByVal Value As Date)
            Setter("TransactionDate", Value)
        End Set
    End Property

    '******************************************************
    'Property #Voucher Status Code -- ICode property
    'Multiplicity[1,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property VoucherStatusCode() As ICode Implements IARVoucher.VoucherStatusCode
        Get
            ' Holds the code object itself; VoucherStatusCodeString reads the same field name, so
            ' assigning either property changes what the other returns.
            VoucherStatusCode = Getter("VoucherStatusCode")
        End Get
        Set(ByVal Value As ICode)
            Setter("VoucherStatusCode", Value)
        End Set
    End Property

    '******************************************************
    'Property #Voucher Status Code ICode string interface
    'Multiplicity[1,1]  DataType[char]<string>
    '******************************************************
    Public Property VoucherStatusCodeString() As String Implements IARVoucher.VoucherStatusCodeString
        Get
            ' The extra True argument asks Getter for the string form of the same field rather
            ' than the code object.
            VoucherStatusCodeString = Getter("VoucherStatusCode", True)
        End Get
        Set(ByVal Value As String)
            ' The text is resolved through the list attached to the current code object, and the
            ' result goes back through VoucherStatusCode, so it reaches Setter exactly like a
            ' direct code assignment. If VoucherStatusCode is Nothing, the member access throws
            ' NullReferenceException before any lookup.
            Me.VoucherStatusCode = Me.VoucherStatusCode.List(Value).ToCodeObject
        End Set
    End Property

    '******************************************************
    'Property #Refund Amount
    'Multiplicity[0,1]  DataType[money]<decimal>
    '******************************************************
    Public Overridable Property RefundAmount() As Decimal Implements IARVoucher.RefundAmount
        Get
            ' RefundAmount, ActualRefundAmount and BalanceAvailableToRefund are independent
            ' values; nothing in this class derives one from another or checks that one stays
            ' within another.
            RefundAmount = Getter("RefundAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("RefundAmount", Value)
        End Set
    End Property

    '******************************************************
    'Property #Comments
    'Multiplicity[0,1]  DataType[varchar]<string>
    '******************************************************
    Public Overridable Property Comments() As String Implements IARVoucher.Comments
        Get
            Comments = Getter("Comments")
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    '******************************************************
    'Property #Print Date
    'Multiplicity[1,1]  DataType[datetime]<date>
    '******************************************************
    Public Overridable Property PrintDate() As Date Implements IARVoucher.PrintDate
        Get
            PrintDate = Getter("PrintDate")
        End Get
        Set(ByVal Value As Date)
            Setter("PrintDate", Value)
        End Set
    End Property

    '******************************************************
    'Property #Credit Card Flag
    'Multiplicity[1,1]  DataType[bit]<boolean>
    '******************************************************
    Public Overridable Property CreditCardFlag() As Boolean Implements IARVoucher.CreditCardFlag
        Get
            CreditCardFlag = Getter("CreditCardFlag")
        End Get
        Set(ByVal Value As Boolean)
            ' Stores only the flag; CCAuthorization, CheckNumber and CheckDate are neither cleared
            ' nor checked when it changes.
            Setter("CreditCardFlag", Value)
        End Set
    End Property

    '******************************************************
    'Property #CC Authorization
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property CCAuthorization() As String Implements IARVoucher.CCAuthorization
        Get
            CCAuthorization = Getter("CCAuthorization")
        End Get
        Set(ByVal Value As String)
            Setter("CCAuthorization", Value)
        End Set
    End Property

    '******************************************************
    'Property #Check Number
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property CheckNumber() As String Implements IARVoucher.CheckNumber
        Get
            CheckNumber = Getter("CheckNumber")
        End Get
        Set(ByVal Value As String)
            Setter("CheckNumber", Value)
        End Set
    End Property

    '******************************************************
    'Property #Check Date
    'Multiplicity[0,1]  DataType[datetime]<date>
    '******************************************************
    Public Overridable Property CheckDate() As Date Implements IARVoucher.CheckDate
        Get
            ' Although the field is optional, the property is a non-nullable Date, so callers
            ' cannot tell an absent check date from whatever Date value Getter yields for an empty
            ' field.
            CheckDate = Getter("CheckDate")
        End Get
        Set(ByVal Value As Date)
            Setter("CheckDate", Value)
        End Set
    End Property

    '******************************************************
    'Property #Customer Address Id
    'Multiplicity[0,1]  DataType[long]<long>
    '******************************************************
    Public Overridable Property CustomerAddressId() As Long Implements IARVoucher.CustomerAddressId
        Get
            ' A plain numeric key; the resolved address object comes from
            ' CustomerAddressDetailInfo, which reads a separate field.
            CustomerAddressId = Getter("CustomerAddressId")
        End Get
        Set(ByVal Value As Long)
            Setter("CustomerAddressId", Value)
        End Set
    End Property

    '******************************************************
    'Property #Address Type Code -- ICode property
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property AddressTypeCode() As ICode Implements IARVoucher.AddressTypeCode
        Get
            AddressTypeCode = Getter("AddressTypeCode")
        End Get
        Set(ByVal Value As ICode)
            Setter("AddressTypeCode", Value)
        End Set
    End Property

    '******************************************************
    'Property #Address Type Code ICode string interface
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Property AddressTypeCodeString() As String Implements IARVoucher.AddressTypeCodeString
        Get
            AddressTypeCodeString = Getter("AddressTypeCode", True)
        End Get
        Set(ByVal Value As String)
            ' Follows the same pattern as VoucherStatusCodeString: the text is looked up in the
            ' current AddressTypeCode's list, and the setter throws if AddressTypeCode is Nothing.
            Me.AddressTypeCode = Me.AddressTypeCode.List(Value).ToCodeObject
        End Set
    End Property

    '******************************************************
    'Property #Added By User Id
    'Multiplicity[1,1]  DataType[varchar]<string>
    '******************************************************
    Public Overridable ReadOnly Property AddedBy() As String Implements IARVoucher.AddedBy
        Get
            ' These audit properties have no setter, so code holding an ARVoucher or IARVoucher
            ' cannot assign them; their values come only from what the base stores under these
            ' names.
            AddedBy = Getter("AddedBy")
        End Get
    End Property

    '******************************************************
    'Property #Added On Date
    'Multiplicity[1,1]  DataType[datetime]<date>
    '******************************************************
    Public Overridable ReadOnly Property AddedOn() As Date Implements IARVoucher.AddedOn
        Get
            AddedOn = Getter("AddedOn")
        End Get
    End Property

    '******************************************************
    'Property #Changed By User Id
    'Multiplicity[1,1]  DataType[varchar]<string>
    '******************************************************
    Public Overridable ReadOnly Property ChangedBy() As String Implements IARVoucher.ChangedBy
        Get
            ChangedBy = Getter("ChangedBy")
        End Get
    End Property

    '******************************************************
    'Property #Changed On Date
    'Multiplicity[1,1]  DataType[datetime]<date>
    '******************************************************
    Public Overridable ReadOnly Property ChangedOn() As Date Implements IARVoucher.ChangedOn
        Get
            ChangedOn = Getter("ChangedOn")
        End Get
    End Property

    '******************************************************
    'Property #Concurrency Id
    'Multiplicity[1,1]  DataType[int]<long>
    '******************************************************
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IARVoucher.ConcurrencyId
        Get
            ' The data type note says int but the property is Long; widening Integer to Long loses
            ' nothing.
            ConcurrencyId = Getter("ConcurrencyId")
        End Get
    End Property

    '******************************************************
    'Property #Application Information for Table Changes
    'Multiplicity[1,1]  DataType[Object]<IApplicationEventDetails>
    '******************************************************
    Public Overridable ReadOnly Property ApplicationEventDetails() As IApplicationEventDetails Implements IARVoucher.ApplicationEventDetails
        Get
            ApplicationEventDetails = Getter("ApplicationEventDetails")
        End Get
    End Property

    '******************************************************
    'Property #Transactions
    'Multiplicity[1,1]  DataType[Collection]<IARTransactions>
    '******************************************************
    Public Overridable ReadOnly Property Transactions() As IARTransactions Implements IARVoucher.Transactions
        Get
            ' Only the reference is read-only; whether members can be added to or removed from the
            ' collection depends on IARTransactions.
            Transactions = Getter("Transactions")
        End Get
    End Property

    '******************************************************
    'Property #AP Transaction Number
    'Multiplicity[0,1]  DataType[long]<long>
    '******************************************************
    Public Overridable Property APTransactionNumber() As Long Implements IARVoucher.APTransactionNumber
        Get
            APTransactionNumber = Getter("APTransactionNumber")
        End Get
        Set(ByVal Value As Long)
            Setter("APTransactionNumber", Value)
        End Set
    End Property

    '******************************************************
    'Property #Actual Refund Amount
    'Multiplicity[0,1]  DataType[money]<decimal>
    '******************************************************
    Public Overridable Property ActualRefundAmount() As Decimal Implements IARVoucher.ActualRefundAmount
        Get
            ActualRefundAmount = Getter("ActualRefundAmount")
        End Get
        Set(ByVal Value As Decimal)
            Setter("ActualRefundAmount", Value)
        End Set
    End Property

    '******************************************************
    'Property #Currency Code
    'Multiplicity[0,1]  DataType[char]<string>
    '******************************************************
    Public Overridable Property CurrencyCode() As String Implements IARVoucher.CurrencyCode
        Get
            CurrencyCode = Getter("CurrencyCode")
        End Get
        Set(ByVal Value As String)
            Setter("CurrencyCode", Value)
        End Set
    End Property

    '******************************************************
    'Property #Exchange Rate
    'Multiplicity[0,1]  DataType[decimal]<decimal>
    '******************************************************
    Public Overridable Property ExchangeRate() As Decimal Implements IARVoucher.ExchangeRate
        Get
            ' Kept alongside CurrencyCode and ExchangeRateDate as separate fields; no amount in
            ' this class is converted with it.
            ExchangeRate = Getter("ExchangeRate")
        End Get
        Set(ByVal Value As Decimal)
            Setter("ExchangeRate", Value)
        End Set
    End Property

    '******************************************************
    'Property #ExchangeRateDate
    'Multiplicity[0,1]  DataType[datetime]<date>
    '******************************************************
    Public Overridable Property ExchangeRateDate() As Date Implements IARVoucher.ExchangeRateDate
        Get
            ExchangeRateDate = Getter("ExchangeRateDate")
        End Get
        Set(ByVal Value As Date)
            Setter("ExchangeRateDate", Value)
        End Set
    End Property

#End Region

#Region "Not Auto-Generated Methods and Properties"


    '******************************************************
    'Property #Balance Available To Refund
    'Multiplicity[0,1]  DataType[money]<decimal>
    '******************************************************
    Public Overridable Property BalanceAvailableToRefund() As Decimal Implements IARVoucher.BalanceAvailableToRefund
    ''' <summary>
    ''' Auto-implemented: its value sits in a backing field of this instance rather than under a
    ''' named field, and it is not in PropertyDescriptors' ordering list. It starts at 0 until
    ''' assigned, as does ActualRefundAmountPerReceipt below.
    ''' </summary>
    Public Overridable Property ActualRefundAmountPerReceipt() As Decimal Implements IARVoucher.ActualRefundAmountPerReceipt

    '******************************************************
    'Property #Customer's address associated with this transaction
    'Multiplicity[1,1]  DataType[Object]<DBObject>
    '******************************************************
    Public Overridable ReadOnly Property CustomerAddressDetailInfo() As ICustomerAddressDetail Implements IARVoucher.CustomerAddressDetailInfo
        Get
            ' Reads an object-valued field, so it yields the address detail itself, unlike the
            ' numeric CustomerAddressId.
            CustomerAddressDetailInfo = Getter("CustomerAddressDetailInfo")
        End Get
    End Property

    Public Overridable ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer Implements IARVoucher.CustomerInfo
        Get
            CustomerInfo = Getter("CustomerInfo")
        End Get
    End Property

    ''' <summary>
    ''' Auto-implemented like BalanceAvailableToRefund; it starts as Nothing until a caller assigns
    ''' it.
    ''' </summary>
    Public Overridable Property OrderDetails() As CALNENIX.API.OrderInfo.IOrderDetails Implements IARVoucher.OrderDetails
    ''' <summary>
    ''' A read-only auto-implemented property can be assigned only inside this class's constructors
    ''' or through its private backing field; a derived class can still override the getter.
    ''' </summary>
    Public Overridable ReadOnly Property ReceiptInfo() As IARReceipt Implements IARVoucher.ReceiptInfo
    ''' <summary>
    ''' These three flags are auto-implemented Booleans that start False and live on the instance,
    ''' not in named fields.
    ''' </summary>
    Public Overridable Property PreSettledFlag() As Boolean Implements IARVoucher.PreSettledFlag
    Public Overridable Property PayByCheck() As Boolean Implements IARVoucher.PayByCheck
    Public Overridable Property CheckPreCutFlag() As Boolean Implements IARVoucher.CheckPreCutFlag
    '******************************************************
    'Property #Object containing addtional CC Auth data
    'Multiplicity[1,1]  DataType[DBObject]<CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers>
    '******************************************************
    Public Overridable ReadOnly Property CreditCardReqAnswers() As CALNENIX.API.CreditCardInfo.ICreditCardReqAnswers Implements IARVoucher.CreditCardReqAnswers
        Get
            CreditCardReqAnswers = Getter("CreditCardReqAnswers")
        End Get
    End Property


    ''' <summary>
    ''' Read-only and Overridable like ReceiptInfo, so a subclass can supply the card object by
    ''' overriding the getter.
    ''' </summary>
    Public Overridable ReadOnly Property CreditCardInfo() As ICCProcessingInterface.ICreditCard Implements IARVoucher.CreditCardInfo
    Public Overridable ReadOnly Property AllowForcedRefund() As Boolean Implements IARVoucher.AllowForcedRefund

    '******************************************************
    'Property #CC Settlement Number
    '******************************************************
    Public Overridable Property CCSettlementNumber() As String Implements IARVoucher.CCSettlementNumber
        Get
            ' Unlike the auto-implemented properties around it, this one is stored through Setter
            ' and sits at index 26 of the descriptor ordering.
            CCSettlementNumber = Getter("CCSettlementNumber")
        End Get
        Set(ByVal Value As String)
            Setter("CCSettlementNumber", Value)
        End Set
    End Property

    ''' <summary>
    ''' Both properties start False; VoucherPresettledFlag is read-only, so it can be set only in
    ''' this class's constructors or by an override.
    ''' </summary>
    Public Overridable Property IsReversalMode() As Boolean Implements IARVoucher.IsReversalMode
    Public Overridable ReadOnly Property VoucherPresettledFlag() As Boolean Implements IARVoucher.VoucherPresettledFlag

    '******************************************************
    'Property #PayPal Flag
    '******************************************************
    Public Overridable Property PayPalFlag() As Boolean Implements IARVoucher.PayPalFlag
        Get
            ' Stored by name through Getter and Setter, and placed last (index 27) in the
            ' descriptor ordering.
            PayPalFlag = Getter("PayPalFlag")
        End Get
        Set(ByVal Value As Boolean)
            Setter("PayPalFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The POS strings start as String.Empty rather than Nothing, so they can be read without a
    ''' null check; POSIsKiosk starts False. None of them is in the descriptor ordering list.
    ''' </summary>
    Public Overridable Property POSTrackData() As String = String.Empty Implements IARVoucher.POSTrackData
    Public Overridable Property POSCapability() As String = String.Empty Implements IARVoucher.POSCapability
    Public Overridable Property POSEntryMode() As String = String.Empty Implements IARVoucher.POSEntryMode
    Public Overridable Property POSCardholderID() As String = String.Empty Implements IARVoucher.POSCardholderID
    Public Overridable Property POSTerminalID() As String = String.Empty Implements IARVoucher.POSTerminalID
    Public Overridable Property POSIsKiosk() As Boolean Implements IARVoucher.POSIsKiosk
#End Region

#Region "Add to here"
#End Region

#Region "Base Layer Methods"
    ''*******************************************************************
    ''   Sub     :   AuthorizeCreditCard
    ''
    ''   Access  :   Public
    ''
    ''   Purpose :   Establish link to empty methods for credit card processing, implemented in Base Layer
    ''
    ''   Inputs  :   ReceiptNumber - Information contained in receipt level object
    ''               CreditCardInfo - Information for credit card object
    ''               IsPreSetteled - Information for pre-settlement processing
    ''               Application - Name of the calling application
    ''
    ''   Outputs :   N/A
    ''
    ''   Remarks :   Defined in Base Layer
    ''*******************************************************************
    Public Overridable Function AuthorizeCreditCard(ReceiptNumber As Long, CreditCardInfo As ICCProcessingInterface.ICreditCard, IsPreSettled As Boolean, Application As String) As Boolean _
                                                    Implements IARVoucher.AuthorizeCreditCard
        ' Throws on every call, so the Boolean result can only come from an override; calling it
        ' through IARVoucher on a plain ARVoucher raises NotImplementedException.
        Throw New NotImplementedException(" AuthorizeCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''*******************************************************************
    ''   Sub     :   AuthorizeCreditCard
    ''
    ''   Access  :   Public
    ''
    ''   Purpose :   Establish link to empty methods for credit card processing, implemented in Base Layer
    ''
    ''   Inputs  :   N/A
    ''
    ''   Outputs :   N/A
    ''
    ''   Remarks :   Defined in Base Layer
    ''*******************************************************************

    Public Overridable Function AuthorizeCreditCard() As Boolean _
                                                    Implements IARVoucher.AuthorizeCreditCard
        ' This overload takes no arguments and throws the same way, so each overload has to be
        ' overridden on its own.
        Throw New NotImplementedException(" AuthorizeCreditCard is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

#Region "Auto-generated Class Level Methods"

#Region "Getter / Setter method for non populateable calculated fields"

#End Region

    ''' <summary>
    ''' Shared and Shadows hide any base member of the same name, so the version that runs depends
    ''' on the type named at the call site. It returns the bindable property descriptors in a fixed
    ''' order.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim a() As System.Attribute
        Dim b As System.ComponentModel.PropertyDescriptorCollection
        ' An upper bound of 27 gives 28 slots, indexes 0 to 27; adding a property to the ordering
        ' needs both a larger bound and a new assignment below.
        Dim c(27) As String
        ' A single-element attribute array that serves as the filter passed to GetProperties.
        a = New System.Attribute(0) {}
        ' The array order becomes the descriptor order: VoucherNumber first, OrganizationId
        ' second, and so on through PayPalFlag at index 27.
        c(0) = "VoucherNumber"
        c(1) = "OrganizationId"
        c(2) = "OrganizationUnitId"
        c(3) = "MasterCustomerId"
        c(4) = "SubCustomerId"
        c(5) = "TransactionDate"
        c(6) = "VoucherStatusCode"
        c(7) = "RefundAmount"
        c(8) = "Comments"
        c(9) = "PrintDate"
        c(10) = "CreditCardFlag"
        c(11) = "CCAuthorization"
        c(12) = "CheckNumber"
        c(13) = "CheckDate"
        c(14) = "CustomerAddressId"
        c(15) = "AddressTypeCode"
        c(16) = "AddedBy"
        c(17) = "AddedOn"
        c(18) = "ChangedBy"
        c(19) = "ChangedOn"
        c(20) = "ConcurrencyId"
        c(21) = "APTransactionNumber"
        c(22) = "ActualRefundAmount"
        c(23) = "CurrencyCode"
        c(24) = "ExchangeRate"
        c(25) = "ExchangeRateDate"
        c(26) = "CCSettlementNumber"
        c(27) = "PayPalFlag"
        ' Only properties whose attributes match BindableAttribute(True) pass the filter.
        a(0) = New System.ComponentModel.BindableAttribute(True)
        ' The interface is mapped to its concrete API type, which may be a class derived from
        ' ARVoucher, and that type's filtered properties are taken from the type cache.
        b = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IARVoucher)), a)
        ' PropertyDescriptorCollection.Sort with a name array returns a new collection that puts
        ' the named properties first, in array order, followed by the rest in alphabetical order.
        ' For example, a bindable CustomerInfo would come after PayPalFlag, in the alphabetical
        ' tail.
        Return b.Sort(c)
    End Function

#End Region

End Class
'*************************************
' End Class Definition for ARVoucher
'*************************************

End Namespace
