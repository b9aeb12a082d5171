' Declares the typed collection of task templates returned by IFundRaisingMovesPlanTemplate.Tasks,
' which loads by template id and task name.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingMovesPlanTaskTemplates classes implement.
  ''' </summary>
  Public Interface IFundRaisingMovesPlanTaskTemplates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate
    ''' <summary>
    ''' The Decimal and String parameters match the item's FundRaisingMovesPlanTemplateId and
    ''' TaskName, the same name the next-task fields hold.
    ''' </summary>
    Overloads Sub Fill(FundRaisingMovesPlanTemplateId As Decimal, TaskName As String)
    Overloads Function Add(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate
    Overloads Sub Remove(Item As CALNENIX.API.FundRaisingInfo.IFundRaisingMovesPlanTaskTemplate)
    ''' <summary>
    ''' A settable Boolean on the collection as a whole, not on any single task.
    ''' </summary>
    Property DeleteAll() As Boolean
  End Interface
End Namespace
