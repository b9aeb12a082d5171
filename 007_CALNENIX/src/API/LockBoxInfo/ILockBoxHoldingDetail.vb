' Contract for one detail line of a lockbox holding. It is keyed by organization, unit, batch,
' file id and BankSeq, and carries payer ids, an order line or invoice number, base and actual
' amounts, an exchange rate with its date, card fields and a status. Several coded values come as
' an ICode plus a String twin. LckHolderMasterInfo links upward to ILockBoxHoldingMasterInfoView.
' ReceiptDists links downward to ILockBoxReceiptDists, whose items repeat the same key fields. The
' Boolean functions cover the line's checks and the creation of its distribution records.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxHoldingDetail classes implement.
  ''' </summary>
  Public Interface ILockBoxHoldingDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Batch() As String
    Property FileId() As Long
    Property BankSeq() As Integer
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property ReceiptTypeCodeString() As String
    Property BaseAmount() As Decimal
    Property ActualAmount() As Decimal
    Property Xrate() As Decimal
    Property XrateDate() As Date
    Property ReceiptReference() As String
    Property CCExpirationDate() As Date
    Property CCAuthorization() As String
    Property StatusCode() As CALNENIX.API.Core.ICode
    Property StatusCodeString() As String
    Property PostDate() As Date
    Property ReceiptNumber() As Long
    Property ErrorMessage() As String
    ''' <summary>
    ''' Audit and concurrency values cannot be set through this interface; only the properties above
    ''' them are writable.
    ''' </summary>
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ReceiptDists() As CALNENIX.API.LockBoxInfo.ILockBoxReceiptDists
    Property InvoiceNumber() As String
    Property SelectedRecord() As Boolean
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    ReadOnly Property LckHolderMasterInfo() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMasterInfoView
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    ReadOnly Property PayorCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
    Property AuthReference() As String
    Function MaxBankSeq() As Integer
    Function IsLckReceiptDistRecCreated() As Boolean
    Function CreateReceiptDist() As Boolean
    ''' <summary>
    ''' The order number and line are passed as arguments rather than read from the properties, so a
    ''' candidate pair can be checked before it is assigned to OrderNumber and OrderLineNumber.
    ''' </summary>
    Function IsOrderNumberValid(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) As Boolean
    Function IsInvoiceNumberValid(ByVal InvoiceNumber As String) As Boolean
    Function ValidatePresettledCCNo() As Boolean
    Function ExtractPartialCCNo() As String
  End Interface
End Namespace
