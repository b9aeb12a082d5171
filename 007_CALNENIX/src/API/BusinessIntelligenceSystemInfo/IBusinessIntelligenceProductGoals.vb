' Declares a typed collection of product goals with a shadowed indexer, a Fill, and typed add,
' create and remove members.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceProductGoals classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceProductGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceProductGoal
    ''' <summary>
    ''' Fill takes ProductId and CategoryKey as Int64, which is the same type as Long. The
    ''' parameters omit ByVal, which is the Visual Basic default.
    ''' </summary>
    Overloads Sub Fill(ProductId As Int64, CategoryKey As Int64)
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceProductGoal) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceProductGoal
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceProductGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceProductGoal)
  End Interface
End Namespace
