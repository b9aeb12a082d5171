' Read-only summary of a customer's bank account for choosing one: owner name, account type, bank
' name, Last4DigitbankAccountNumber, status with its date, and an end date.
Namespace API.CustomerInfo
  ''' <summary>
  ''' The members that the CustomerBankAccountChooserView classes implement.
  ''' </summary>
  Public Interface ICustomerBankAccountChooserView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CustomerEftInfoId() As Long
    ReadOnly Property MasterCustomerId() As String
    ReadOnly Property SubCustomerId() As Integer
    ReadOnly Property LastFirstName() As String
    ReadOnly Property AccountTypeCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AccountTypeCodeString() As String
    ReadOnly Property BankName() As String
    ''' <summary>
    ''' Typed as String, so any leading zeros in the value are kept.
    ''' </summary>
    ReadOnly Property Last4DigitbankAccountNumber() As String
    ReadOnly Property BankAccountStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property BankAccountStatusCodeString() As String
    ReadOnly Property BankAccountStatusDate() As Date
    ''' <summary>
    ''' Date cannot be Nothing, so an account with no end still returns some Date value.
    ''' </summary>
    ReadOnly Property EndDate() As Date
  End Interface
End Namespace
