Namespace API.GeneralLedgerInfo
  ''' <summary>
  ''' The members that the GLCashAccount classes implement.
  ''' </summary>
  Public Interface IGLCashAccount
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property DefaultFlag() As Boolean
    Property DefaultForWebFlag() As Boolean
    Property MerchantId() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ApplicationEftInfoList() As CALNENIX.API.ApplicationInfo.IApplicationEftInfoList
    ReadOnly Property CashAccountReceiptTypeCurrencyCode() As String
    Property CompanyNumber() As CALNENIX.API.Core.ICode
    Property DebitAccount() As CALNENIX.API.Core.ICode
    ReadOnly Property DebitAccountInfo() As CALNENIX.API.GeneralLedgerInfo.IGLAccountMaster
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    ReadOnly Property ReceiptTypeInfo() As CALNENIX.API.AccountingInfo.IARReceiptType
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property Vendor() As String
    Property CurrencyCodeString() As String
  End Interface
End Namespace
