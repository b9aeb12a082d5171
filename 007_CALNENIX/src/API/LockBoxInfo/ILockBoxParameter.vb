' Contract for the lockbox settings of one organization and unit. It holds flags for automatic
' batch creation and posting, allowing additions, paying old orders, unapplied receipts, paying
' above balance, creating posted receipts and adding decimals to amounts. It also holds a receipt
' type, debit account, input file path, a count of header lines to ignore, a date format and a
' currency.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxParameter classes implement.
  ''' </summary>
  Public Interface ILockBoxParameter
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationUnitId() As String
    Property OrganizationId() As String
    Property AutoCreateBatchFlag() As Boolean
    Property AutoPostBatchFlag() As Boolean
    Property AllowAdditionFlag() As Boolean
    Property ReceiptTypeCode() As CALNENIX.API.Core.ICode
    Property ReceiptTypeCodeString() As String
    Property DebitAccount() As String
    Property PayOldOrderFlag() As Boolean
    Property UnappliedReceiptFlag() As Boolean
    Property PayAboveBalanceFlag() As Boolean
    Property InputFilePath() As String
    ''' <summary>
    ''' HdrLinesToIgnore is an Integer, so it holds a line count rather than a marker string.
    ''' </summary>
    Property HdrLinesToIgnore() As Integer
    Property CreatePostedReceiptFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property DateFormatCode() As CALNENIX.API.Core.ICode
    Property DateFormatCodeString() As String
    Property CurrencyCode() As CALNENIX.API.Core.ICode
    Property CurrencyCodeString() As String
    Property AddDecimalToAmountsFlag() As Boolean
  End Interface
End Namespace
