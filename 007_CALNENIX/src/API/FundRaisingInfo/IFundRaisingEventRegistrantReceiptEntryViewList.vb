Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantReceiptEntryViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantReceiptEntryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
