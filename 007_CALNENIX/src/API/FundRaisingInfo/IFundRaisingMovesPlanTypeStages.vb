' Declares the typed collection of stages returned by IFundRaisingMovesPlanType.Stages.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTypeStages classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTypeStages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides every base Item, so stages(i) returns the typed stage.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStage
    ''' <summary>
    ''' Overloads hides only by signature, so base members of the same name with other parameters
    ''' stay reachable.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStage) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStage
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStage
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeStage)
  End Interface
End Namespace
