' Collection contract for budget templates with Fill, Add, AddNew, CreateNew and Remove. It
' declares no Item indexer of its own.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventBudgetTemplates classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventBudgetTemplates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(FundRaisingEventBudgetTemplateId As Long)
    ''' <summary>
    ''' Int32 is the same type as the Integer returned by Add in the sibling collections.
    ''' </summary>
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate) As Int32
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetTemplate)
  End Interface
End Namespace
