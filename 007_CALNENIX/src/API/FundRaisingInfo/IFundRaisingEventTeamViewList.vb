' Typed collection of IFundRaisingEventTeamView rows whose shadowing indexer and item methods
' return that row type. It declares no Fill or Remove of its own.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTeamViewList classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTeamViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamView
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamView) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamView
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTeamView
  End Interface
End Namespace
