' Declares a read-only snapshot of a receipt. It holds the receipt columns also found on
' IARReceipt, plus a trace number, the original card reference, card reference start and end
' digits, and a presettled flag. It has none of IARReceipt's transfer state or methods, and none
' of its members is settable.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceiptView classes implement.
  ''' </summary>
  Public Interface IARReceiptView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ReceiptNumber() As Long
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Batch() As String
    ''' <summary>
    ''' Type and status each appear as an ICode followed directly by a String form. IARReceipt
    ''' instead declares its String forms at the end.
    ''' </summary>
    ReadOnly Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReceiptTypeCodeString() As String
    ReadOnly Property CurrencyCode() As String
    ReadOnly Property Application() As String
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property BillMasterCustomerId() As String
    ReadOnly Property BillSubCustomerId() As Integer
    ReadOnly Property ReceiptDate() As Date
    ReadOnly Property ReceiptStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReceiptStatusCodeString() As String
    ReadOnly Property ReceiptStatusDate() As Date
    ReadOnly Property PostedFlag() As Boolean
    ReadOnly Property BaseAmount() As Decimal
    ReadOnly Property ActualAmount() As Decimal
    ''' <summary>
    ''' ExchangeRate and ExchangeRateDate sit where IARReceipt declares Xrate and XrateDate.
    ''' </summary>
    ReadOnly Property ExchangeRate() As Decimal
    ReadOnly Property ExchangeRateDate() As Date
    ReadOnly Property ReceiptReference() As String
    ReadOnly Property POReference() As String
    ReadOnly Property CheckReference() As String
    ReadOnly Property CCReference() As String
    ReadOnly Property CCExpirationDate() As Date
    ReadOnly Property CCName() As String
    ReadOnly Property CCAddress1() As String
    ReadOnly Property CCCity() As String
    ReadOnly Property CCState() As String
    ReadOnly Property CCPostalCode() As String
    ReadOnly Property CCCountryCode() As String
    ReadOnly Property CCAuthorization() As String
    ReadOnly Property CCManualAuthFlag() As Boolean
    ReadOnly Property CCRejectReason() As String
    ReadOnly Property CCBatch() As String
    ''' <summary>
    ''' CCIssuerNumber is Decimal here but Integer on IARReceipt, so copying between the two needs a
    ''' conversion.
    ''' </summary>
    ReadOnly Property CCIssuerNumber() As Decimal
    ReadOnly Property CCStartDate() As Date
    ReadOnly Property CCSettlementNumber() As String
    ReadOnly Property CCTransactionId() As String
    ReadOnly Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property DeferredCCAuthExpDate() As Date
    ReadOnly Property CreditCardFlag() As Boolean
    ReadOnly Property BaseDeferredAmount() As Decimal
    ReadOnly Property ActualDeferredAmount() As Decimal
    ReadOnly Property BaseDepositAmount() As Decimal
    ReadOnly Property ActualDepositAmount() As Decimal
    ''' <summary>
    ''' NachaTraceNumber is a Long.
    ''' </summary>
    ReadOnly Property NachaTraceNumber() As Long
    ReadOnly Property PartialCCAccountNumber() As String
    ''' <summary>
    ''' OriginalCCReference, CCReferenceStartDigits and CCReferenceEndDigits are Strings next to
    ''' PartialCCAccountNumber. IARReceipt has PartialCCAccountNumber but not the other three.
    ''' </summary>
    ReadOnly Property OriginalCCReference() As String
    ReadOnly Property CCReferenceStartDigits() As String
    ReadOnly Property CCReferenceEndDigits() As String
    ReadOnly Property BillToCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property PayorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ''' <summary>
    ''' ReceiptOrderlineInfo returns the same IAROrderlineSummaryViewList type as the member of that
    ''' name on IARReceipt.
    ''' </summary>
    ReadOnly Property ReceiptOrderlineInfo() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryViewList
    ''' <summary>
    ''' PresettledFlag is a Boolean, named differently from IARReceipt's IsPreSettled.
    ''' </summary>
    ReadOnly Property PresettledFlag() As Boolean
  End Interface
End Namespace
