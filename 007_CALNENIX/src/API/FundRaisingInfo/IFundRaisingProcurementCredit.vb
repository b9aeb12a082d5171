' Declares a single procurement credit as a business object. It holds the procurement and credit
' keys, the credited customer and address, contact details, a percent and an amount, and an
' anonymity flag, and makes the audit values and customer lookups readable only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementCredit classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementCredit
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProcurementId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property CustomerAddressId() As Long
    ''' <summary>
    ''' The address type has two settable forms: this ICode and CustomerAddressTypeCodeString, which
    ''' is declared last.
    ''' </summary>
    Property CustomerAddressTypeCode() As CALNENIX.API.Core.ICode
    Property ContactPhone() As String
    Property ContactEmail() As String
    Property CreditPercent() As Decimal
    Property CreditAmount() As Decimal
    Property AnonymousFlag() As Boolean
    Property FundRaisingCreditId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property CreditCustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property CreditCustomerAddressInfo() As CALNENIX.API.CustomerInfo.ICustomerAddressDetail
    ReadOnly Property CreditCustomerName() As String
    Property CustomerAddressTypeCodeString() As String
  End Interface
End Namespace
