' Contract for the credit card details attached to one order line: card reference and expiry,
' billing name and address, receipt type, and a link to a stored customer card profile. The audit
' fields and the related order line, receipt type and profile are read-only. Two functions handle
' the card of record, one saving it and one retrieving it by profile id and receipt type code, and
' each returns a String.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailCCInfo classes implement.
  ''' </summary>
  Public Interface IOrderDetailCCInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
    Property CustomerCreditCardProfileId() As Long
    Property CCReference() As String
    Property CCExpirationDate() As Date
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property ReceiptTypeCodeString() As String
    Property CCName() As String
    Property CCPostalCode() As String
    Property CCAddress1() As String
    Property CCCity() As String
    Property CCState() As String
    Property CCCountryCode() As String
    Property Cvv2Number() As String
    ''' <summary>
    ''' CCReference and CCReferenceDecrypted are separate String properties, so both forms can be
    ''' held on the same object.
    ''' </summary>
    Property CCReferenceDecrypted() As String
    Property PartialCCAccountNumber() As String
    Property CCStartDate() As Date
    Property CCIssuerNumber() As Integer
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    ReadOnly Property CustomerCreditCardProfile() As CALNENIX.API.CustomerInfo.ICustomerCreditCardProfile
    ReadOnly Property ReceiptTypeCodeList() As CALNENIX.API.Core.ICodeList
    Property SkipValidation() As Boolean
    Property PreventRecursion() As Boolean
    Function SaveCreditCardOfRecord() As String
    ''' <summary>
    ''' BatchId is Optional with a default of Nothing, so callers may omit it.
    ''' </summary>
    Function RetrieveCreditCardOfRecord(ByVal CustomerCreditCardProfileId As Long, ByVal ReceiptTypeCode As String, Optional ByVal BatchId As String = Nothing) As String
  End Interface
End Namespace
