' Declares the typed collection contract for moves plan tasks and adds a DeleteAll flag.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingProspectMovesPlanTasks classes implement.
  ''' </summary>
  Public Interface IFundRaisingProspectMovesPlanTasks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Int32 and Integer are the same type in Visual Basic, so this index matches the other
    ''' collections.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Int32) As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingProspectMovesPlanTask)
    ''' <summary>
    ''' DeleteAll is a settable Boolean property, not a method.
    ''' </summary>
    Property DeleteAll() As Boolean
  End Interface
End Namespace
