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
  ''' Status of an AR batch.
  ''' </summary>
  Public Enum BatchStatus
    Available
    Balanced
    Closed
    Complete
    Editing
    Entered
    Entry
    LockBox
    MarkedForPosting
    NotPosted
    Posted
  End Enum

  ''' <summary>
  ''' Type of an AR batch.
  ''' </summary>
  Public Enum BatchType
    Undefined
    Adjustment
    AR
    ARDragAndDrop
    ARMembershipRenewals
    CCDragAndDrop
    Daily
    Deferred_posting
    DeferredBatchesPublish
    DeferredBatchesTax
    DeferredPostingAdjustment
    DepositBatch
    Direct_posting
    DirectBatchesPostcard
    DirectBatchesPublish
    DirectBatchesTax
    eCommerce
    EFT
    Grandpa
    ImportedBank_desktop
    LockBox
    MiscellaneousReceipts
    Papa
    Rapid_Deferred
    Rapid_Direct
    Refund
  End Enum
End Namespace
