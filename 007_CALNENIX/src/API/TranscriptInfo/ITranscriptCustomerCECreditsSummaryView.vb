Namespace API.TranscriptInfo
  ''' <summary>
  ''' The members that the TranscriptCustomerCECreditsSummaryView classes implement.
  ''' </summary>
  Public Interface ITranscriptCustomerCECreditsSummaryView
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
