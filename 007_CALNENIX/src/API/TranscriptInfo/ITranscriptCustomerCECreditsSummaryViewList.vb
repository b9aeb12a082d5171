Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerCECreditsSummaryViewList classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerCECreditsSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
