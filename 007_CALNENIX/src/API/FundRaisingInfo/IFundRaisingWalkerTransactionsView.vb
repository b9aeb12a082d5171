' Defines a view row for one order line of a registrant, holding pledged and received amounts, a
' settable remaining amount, a donor name and company keys. Record, transaction and revenue types
' appear as code-and-string pairs, next to comments, the event team and individual walker lists,
' and read-only lookups of the event detail and the order detail.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingWalkerTransactionsView classes implement.
  ''' </summary>
  Public Interface IFundRaisingWalkerTransactionsView
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property RegistrantId() As Int64
    ReadOnly Property OrderDate() As DateTime
    ''' <summary>
    ''' OrderNumber is a String and OrderLineNumber an Integer, so the pair is needed to name a
    ''' single line.
    ''' </summary>
    ReadOnly Property OrderNumber() As String
    ReadOnly Property OrderLineNumber() As Integer
    ReadOnly Property AmountPledged() As Decimal
    Property RecordType() As CALNENIX.API.Core.ICode
    Property RecordTypeString() As String
    ReadOnly Property AmountReceived() As Decimal
    ReadOnly Property DonerName() As String
    Property OrderMethodCode() As String
    ReadOnly Property FundRaisingEventDetailId() As Int64
    ReadOnly Property CompanyMasterId() As String
    ReadOnly Property CompanySubId() As Integer
    ''' <summary>
    ''' RemainingAmount is settable while AmountPledged and AmountReceived are read-only, so nothing
    ''' in this contract ties it to their difference.
    ''' </summary>
    Property RemainingAmount() As Decimal
    ''' <summary>
    ''' EventTeams and EventIndividualWalkers have different collection types,
    ''' IFundRaisingEventTeamLinks and IFundRaisingEventRegistrantsViewList.
    ''' </summary>
    ReadOnly Property EventTeams() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamLinks
    ReadOnly Property EventIndividualWalkers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventRegistrantsViewList
    Property TransactionType() As CALNENIX.API.Core.ICode
    Property TransactionTypeString() As String
    Property RevenueType() As CALNENIX.API.Core.ICode
    Property RevenueTypeString() As String
    ReadOnly Property EventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    Property Comments() As String
    ReadOnly Property WalkerOrderDetail() As CALNENIX.API.OrderInfo.IOrderDetail
  End Interface
End Namespace
