' Contract for the header of one lockbox holding file, keyed by organization, unit, batch and file
' id. It carries the file name, a calculated count with base and actual calculated amounts, a
' posted flag and donation product and rate settings. Details returns the ILockBoxHoldingDetails
' beneath it and BatchInfo the related IARBatch. Audit fields are read-only.
Namespace API.LockBoxInfo
  ''' <summary>
  ''' The members that the LockBoxHoldingMaster classes implement.
  ''' </summary>
  Public Interface ILockBoxHoldingMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property Batch() As String
    Property FileId() As Long
    Property FileName() As String
    Property CalculatedCount() As Long
    Property BaseCalculatedAmount() As Decimal
    Property ActualCalculatedAmount() As Decimal
    Property PostedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.LockBoxInfo.ILockBoxHoldingDetails
    ReadOnly Property BatchInfo() As CALNENIX.API.AccountingInfo.IARBatch
    Property DonationParentProduct() As String
    Property DonationProductCode() As String
    Property DonationRateStructure() As CALNENIX.API.Core.ICode
    Property DonationRateCode() As CALNENIX.API.Core.ICode
  End Interface
End Namespace
