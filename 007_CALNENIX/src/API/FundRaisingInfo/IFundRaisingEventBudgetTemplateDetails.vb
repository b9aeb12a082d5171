' Typed collection contract for budget template detail lines, with a Shadows default Item and add,
' create and remove members, all typed to IFundRaisingEventBudgetTemplateDetail.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetTemplateDetails classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetTemplateDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail
    ''' <summary>
    ''' Fill takes a single Long id. Overloads keeps any inherited Fill members visible beside it
    ''' rather than hiding them.
    ''' </summary>
    Overloads Sub Fill(ByVal FundRaisingEventBudgetTemplateDetailId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplateDetail)
  End Interface
End Namespace
