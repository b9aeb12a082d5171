' Declares one procurement history entry: a transaction code, date and quantity against a
' procurement detail, an adjustment reason and comments, and links to an event master and a
' location.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProcurementHistory classes implement.
  ''' </summary>
  Public Interface IFundRaisingProcurementHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingProcurementHistoryId() As Long
    ''' <summary>
    ''' Each code appears twice, as a settable ICode and as a settable string twin.
    ''' </summary>
    Property ProcurementTransactionCode() As CALNENIX.API.Core.ICode
    Property ProcurementTransactionCodeString() As String
    Property TransactionDate() As Date
    Property TransactionQuantity() As Long
    Property FundRaisingProcurementDetailId() As Long
    Property AdjustmentReasonCode() As CALNENIX.API.Core.ICode
    Property AdjustmentReasonCodeString() As String
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property FundRaisingEventMasterId() As Long
    Property FundRaisingProcurementLocationId() As Long
    ''' <summary>
    ''' This lookup is named for a function but returns IFundRaisingEventMaster, which pairs it with
    ''' FundRaisingEventMasterId above.
    ''' </summary>
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    ReadOnly Property FundRaisingProcurementLocationInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurementLocation
  End Interface
End Namespace
