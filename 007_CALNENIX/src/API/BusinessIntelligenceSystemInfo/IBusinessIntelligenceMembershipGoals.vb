' Declares a typed collection of membership goals over the general business object collection.
' Only the add, create and remove members are typed here; no typed indexer or Fill is declared.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceMembershipGoals classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceMembershipGoals
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceMembershipGoal)
  End Interface
End Namespace
