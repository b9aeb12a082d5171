Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTemplates classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTemplates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal FundRaisingMovesPlanTemplateId As Decimal)
  End Interface
End Namespace
