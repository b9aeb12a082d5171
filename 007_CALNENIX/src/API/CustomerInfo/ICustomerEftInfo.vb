' Bank account data held for a customer: routing and account numbers, bank name, account type, a
' begin and end date, prenote status and date, and bank account status and date. The owner is
' named by a master and sub customer pair, and CustomerInfo returns that customer as a full
' ICustomer. Codes come as an ICode with a settable String twin.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerEftInfo classes implement.
  ''' </summary>
  Public Interface ICustomerEftInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CustomerEftInfoId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property AccountDescription() As String
    Property RoutingNumber() As String
    Property BankName() As String
    Property AccountTypeCode() As CALNENIX.API.Core.ICode
    Property AccountTypeCodeString() As String
    ''' <summary>
    ''' The account number is exposed three ways: BankAccountNumber and BankAccountNumberEncrypted
    ''' can both be set, and Last4DigitBankAccountNo is read-only.
    ''' </summary>
    Property BankAccountNumber() As String
    Property BeginDate() As Date
    Property EndDate() As Date
    Property PrenoteStatusCode() As CALNENIX.API.Core.ICode
    Property PrenoteStatusCodeString() As String
    Property PrenoteDate() As Date
    ''' <summary>
    ''' ActiveFlag is a read-only String, so it cannot be set directly, unlike BeginDate and
    ''' EndDate.
    ''' </summary>
    ReadOnly Property ActiveFlag() As String
    Property BankAccountStatusCode() As CALNENIX.API.Core.ICode
    Property BankAccountStatusCodeString() As String
    Property BankAccountStatusDate() As Date
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ''' <summary>
    ''' ConcurrencyId is typed as String here.
    ''' </summary>
    ReadOnly Property ConcurrencyId() As String
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property BankAccountNumberEncrypted() As String
    ReadOnly Property Last4DigitBankAccountNo() As String
    ReadOnly Property CustomerLastFirstName() As String
  End Interface
End Namespace
