Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the AREcheckReqAnswers classes implement.
  ''' </summary>
  Public Interface IAREcheckReqAnswers
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
