Namespace API.DonationProcesses
  ''' <summary>
  ''' Members that FundRaisingCampaign implements under this name; IFundRaisingCampaign inherits it.
  ''' </summary>
  Public Interface IDonationProcess
    Function CreateGiftProduct(ByVal ProductCode As String, ByVal Description As String, ByVal GiftType As String, ByVal AvailableDate As DateTime, ByVal Amount As Decimal, ByVal Fund As String, ByVal CreateMatchingGift As Boolean) As String
  End Interface
End Namespace
