' Contract for the electronic funds transfer arrangement on one order line: routing number, bank
' name and account, begin and end dates, prenote requirement and date, end reason, and the last
' installment's date and amount. It links to a stored customer arrangement by CustomerEftInfoId
' and to the order line read-only.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderDetailEftInfo classes implement.
  ''' </summary>
  Public Interface IOrderDetailEftInfo
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrderNumber() As String
    Property OrderLineNumber() As Decimal
    Property RoutingNumber() As String
    Property BankName() As String
    Property BankAccountNumber() As String
    Property BeginDate() As DateTime
    Property EndDate() As DateTime
    Property PrenoteRequiredFlag() As Boolean
    Property PrenoteDate() As DateTime
    Property EftEndReasonCode() As CALNENIX.API.Core.ICode
    Property EftEndReasonCodeString() As String
    Property LastInstallmentDate() As DateTime
    Property BaseLastInstallmentAmount() As Decimal
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    Property AccountTypeCode() As CALNENIX.API.Core.ICode
    Property AccountTypeCodeString() As String
    ''' <summary>
    ''' BankAccountNumber and BankAccountNumberEncrypted are separate settable Strings, so the two
    ''' forms can be held side by side.
    ''' </summary>
    Property BankAccountNumberEncrypted() As String
    Property CustomerEftInfoId() As Long
    ReadOnly Property OrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
  End Interface
End Namespace
