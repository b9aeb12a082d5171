Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventRegistrantReceiptEntryView classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventRegistrantReceiptEntryView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
