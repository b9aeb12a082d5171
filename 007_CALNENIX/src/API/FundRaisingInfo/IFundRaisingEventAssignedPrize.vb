' Contract linking a prize to an event detail through their Long ids. The record has its own Long
' id, all three ids are writable, and the audit fields are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventAssignedPrize classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventAssignedPrize
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventAssignedPrizeId() As Long
    Property FundRaisingEventPrizeId() As Long
    Property FundRaisingEventDetailId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
