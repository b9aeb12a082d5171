Namespace Enumerations.AccountingInfo
  ''' <summary>
  ''' Kind of financial adjustment on an order line.
  ''' </summary>
  Public Enum AdjustmentType
    ActualGiftAmount
    Adjustment
    FncWriteOff
    SetRevenueToZero
    SpaceCredit
    TradeForService
    WriteOffOrAdjustment
  End Enum

  ''' <summary>
  ''' Status of an AR batch, numbered as 006 uses it. ARBatch.GetBatchStatusEnum gives Available,
  ''' Editing, Closed, MarkedForPosting, LockBox and Posted for the stored codes.
  ''' ARBatchDetail.SetReadOnlyProperties locks a line's control totals, debit account and rate on
  ''' statuses 1, 2 and 5: Editing, Closed and Posted, the ones that
  ''' ARBatch.SetBatchDetailsReadOnlyProperties locks them on (no caller says which takes which).
  ''' ARBatchDetail.IsPropertySettable takes control totals only in Entered, the state the lines
  ''' are open in: Available. No caller gives the last four names; each keeps a number of its own.
  ''' </summary>
  Public Enum BatchStatus
    Available = 0
    Entered = Available
    Editing = 1
    Closed = 2
    MarkedForPosting = 3
    LockBox = 4
    Posted = 5
    Balanced = 6
    Complete = 7
    Entry = 8
    NotPosted = 9
  End Enum

  ''' <summary>
  ''' Type of an AR batch, numbered as 006 uses it. ARBatch.BatchType gives the names up to Refund
  ''' for the stored codes (Undefined for any other). ARBatchDetail.SetReadOnlyProperties locks the
  ''' control totals on types 2 and 7: Direct_posting and Rapid_Direct, the types that
  ''' ARBatch.SetControlValues zeroes and locks them on. ARBatchDetail.IsPropertySettable takes
  ''' nonzero control totals only on DeferredPostingAdjustment, eCommerce and ImportedBank_desktop,
  ''' while ARBatch.DoesBatchBalance and the posting rules make deferred and lockbox batches balance
  ''' them: DeferredPostingAdjustment is Deferred_posting, ImportedBank_desktop (a bank's file) is
  ''' LockBox. No caller gives the names after Refund; each keeps a number of its own.
  ''' </summary>
  Public Enum BatchType
    Undefined = 0
    Adjustment = 1
    Direct_posting = 2
    Deferred_posting = 3
    DeferredPostingAdjustment = Deferred_posting
    eCommerce = 4
    EFT = 5
    LockBox = 6
    ImportedBank_desktop = LockBox
    Rapid_Direct = 7
    Rapid_Deferred = 8
    Refund = 9
    AR = 10
    ARDragAndDrop = 11
    ARMembershipRenewals = 12
    CCDragAndDrop = 13
    Daily = 14
    DeferredBatchesPublish = 15
    DeferredBatchesTax = 16
    DepositBatch = 17
    DirectBatchesPostcard = 18
    DirectBatchesPublish = 19
    DirectBatchesTax = 20
    Grandpa = 21
    MiscellaneousReceipts = 22
    Papa = 23
  End Enum
End Namespace
