' Flat view of a registrant within an event: the customer key pair, a label name, the event id and
' name, a credit amount, the registrant id and a read-only walker transaction list.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantsView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantsView
    Inherits CALNENIX.API.Core.IBusinessObject
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property LabelName() As String
    Property FundRaisingEventDetailId() As Long
    Property EventName() As String
    Property CreditAmount() As Decimal
    Property FundRaisingEventRegistrantId() As Long
    ReadOnly Property WalkerTransactions() As CALNENIX.API.FundRaisingInfo.IFundRaisingWalkerTransactionsViewList
  End Interface
End Namespace
