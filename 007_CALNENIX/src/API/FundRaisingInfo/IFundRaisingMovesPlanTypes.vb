' Declares a typed collection of moves plan types that loads by organization, unit and plan type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTypes classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides all base Item members, so the indexer returns IFundRaisingMovesPlanType.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType
    ''' <summary>
    ''' The three String parameters match the OrganizationId, OrganizationUnitId and MovesPlanType
    ''' properties of IFundRaisingMovesPlanType.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MovesPlanType As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanType)
  End Interface
End Namespace
