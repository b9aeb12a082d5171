' Describes one option offered for a prize, keyed to its prize. It carries a sort order, a
' validity window, an active flag, comments, an option code given both as ICode and as String, and
' a description.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventPrizeOption classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventPrizeOption
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventPrizeId() As Int64
    Property FundRaisingEventPrizeOptionId() As Int64
    Property SortOrder() As Integer
    Property ValidToDate() As Date
    Property Comments() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Int64
    Property ValidFromDate() As Date
    Property ActiveFlag() As Boolean
    ''' <summary>
    ''' Nothing in the interface ties PrizeOptionCode to PrizeOptionCodeString, so the
    ''' implementation must keep the pair consistent.
    ''' </summary>
    Property PrizeOptionCode() As CALNENIX.API.Core.ICode
    Property PrizeOptionCodeString() As String
    Property PrizeOptionDescription() As String
  End Interface
End Namespace
