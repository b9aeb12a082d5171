Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingRecognitionLevels classes implement.
  ''' </summary>
  Public Interface IFundRaisingRecognitionLevels
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
