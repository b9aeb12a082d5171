Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventProgressReportTemplates classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventProgressReportTemplates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
