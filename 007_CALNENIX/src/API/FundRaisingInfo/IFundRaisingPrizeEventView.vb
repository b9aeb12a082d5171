' Describes a read-only prize offered under a fundraising event detail, with its level amount,
' notification percentage, amount-required flag and validity window.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingPrizeEventView classes implement.
  ''' </summary>
  Public Interface IFundRaisingPrizeEventView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property FundRaisingEventPrizeId() As Long
    ReadOnly Property PrizeDescription() As String
    ReadOnly Property AmountRequiredFlag() As Boolean
    ReadOnly Property NotificationPercent() As Decimal
    ReadOnly Property FundRaisingEventDetailId() As Long
    ReadOnly Property EventName() As String
    ReadOnly Property PrizeLevelAmount() As Decimal
    ''' <summary>
    ''' ValidToDate is declared before ValidFromDate; both are non-nullable Dates.
    ''' </summary>
    ReadOnly Property ValidToDate() As Date
    ReadOnly Property ValidFromDate() As Date
  End Interface
End Namespace
