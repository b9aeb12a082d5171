' Describes one awarding of a prize, tying a prize, a chosen prize option and a registrant
' together by their Int64 ids, with read-only audit and concurrency fields.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventPrizeAward classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventPrizeAward
    Inherits CALNENIX.API.Core.IBusinessObject
    ''' <summary>
    ''' Int64 is the same type as the Long used by the sibling interfaces.
    ''' </summary>
    Property FundRaisingEventPrizeAwardId() As Int64
    Property FundRaisingEventPrizeId() As Int64
    Property FundRaisingEventPrizeOptionId() As Int64
    Property FundRaisingEventRegistrantId() As Int64
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
  End Interface
End Namespace
