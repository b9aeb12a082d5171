' Read-mostly view over a lockbox holding master. Alongside the master's own fields, it adds
' error, posted, unposted and validated counts and amounts, batch and post dates, and the
' ILockBoxParameter in ParameterInfo. LckHoldingMasterInfo returns the underlying
' ILockBoxHoldingMaster and Details the detail lines. Processing goes through the Boolean
' functions: ValidateTransactions, two PostTransactions overloads, PostBatch and
' CreateUnappliedReceipt.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxHoldingMasterInfoView classes implement.
  ''' </summary>
  Public Interface ILockBoxHoldingMasterInfoView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property Status() As String
    ReadOnly Property ErrorCount() As Long
    ReadOnly Property ErrorAmount() As Decimal
    ReadOnly Property PostedCount() As Long
    ReadOnly Property PostedAmount() As Decimal
    ReadOnly Property UnpostedCount() As Long
    ReadOnly Property UnpostedAmount() As Decimal
    ReadOnly Property ValidatedCount() As Long
    ReadOnly Property ValidatedAmount() As Decimal
    ReadOnly Property OrganizationId() As String
    ReadOnly Property OrganizationUnitId() As String
    ReadOnly Property Batch() As String
    ReadOnly Property FileId() As Long
    ReadOnly Property FileName() As String
    ReadOnly Property CalculatedCount() As Long
    ReadOnly Property BaseCalculatedAmount() As Decimal
    ReadOnly Property ActualCalculatedAmount() As Decimal
    ''' <summary>
    ''' PostedFlag is the only writable property in this view; every total, date and link is
    ''' read-only.
    ''' </summary>
    Property PostedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property DonationParentProduct() As String
    ReadOnly Property DonationProductCode() As String
    ReadOnly Property DonationRateCode() As CALNENIX.API.Core.ICode
    ReadOnly Property DonationRateStructure() As CALNENIX.API.Core.ICode
    ReadOnly Property BatchInfo() As CALNENIX.API.AccountingInfo.IARBatch
    ReadOnly Property Details() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails
    ReadOnly Property BatchDate() As Date
    ReadOnly Property PostDate() As Date
    ReadOnly Property ParameterInfo() As CALNENIX.API.LockBoxInfo.ILockBoxParameter
    ReadOnly Property IsCreatePostedReceipt() As Boolean
    ReadOnly Property IsAllowAddition() As Boolean
    ReadOnly Property LckHoldingMasterInfo() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingMaster
    ReadOnly Property PostedBatchFlag() As Boolean
    Function ValidateTransactions(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal FileId As Long, ByVal Batch As String, ByVal BankSeq As Long) As Boolean
    ''' <summary>
    ''' This overload takes organization, unit, FieldId, batch and BankSeq, with BankSeq as Long; a
    ''' detail's Integer BankSeq widens to Long without a cast.
    ''' </summary>
    Overloads Function PostTransactions(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal FieldId As Long, ByVal Batch As String, ByVal BankSeq As Long) As Boolean
    Function PostBatch() As Boolean
    Function CreateUnappliedReceipt(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal FileId As Long, ByVal Batch As String, ByVal BankSeq As Long) As Boolean
    ''' <summary>
    ''' This overload identifies the transactions by one ObjectKey instead of separate key
    ''' arguments.
    ''' </summary>
    Overloads Function PostTransactions(ByVal CheckedKeys As CALNENIX.API.Core.ObjectKey) As Boolean
  End Interface
End Namespace
