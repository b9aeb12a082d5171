' Declares a typed collection of moves plan type gift types that loads by organization, unit, plan
' type and product type code.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTypeGiftTypes classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTypeGiftTypes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType
    ''' <summary>
    ''' All four keys are Strings, so the product type is passed in its string form rather than as
    ''' an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal MovesPlanType As String, ByVal ProductTypeCode As String)
    ''' <summary>
    ''' Unlike its sibling collections, it declares no typed Add that takes an existing item.
    ''' </summary>
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTypeGiftType)
  End Interface
End Namespace
