' Declares the typed collection contract for moves plan stages, so indexing, adding, creating and
' removing use IFundRaisingProspectMovesPlanStage.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanStages classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanStages
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage
    ''' <summary>
    ''' Fill takes a Decimal stage id, the same type as FundRaisingProspectMovesPlanStageId, not the
    ''' Long used by most sibling Fill methods.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingProspectMovesPlanStageId As Decimal)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanStage)
  End Interface
End Namespace
