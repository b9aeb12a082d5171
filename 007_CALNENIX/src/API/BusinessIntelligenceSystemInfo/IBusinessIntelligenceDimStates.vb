' Declares a typed collection of state dimension rows with typed add, create and remove members
' over the general business object collection.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimStates classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimStates
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default Shadows hides the base default indexer, so an index returns
    ''' IBusinessIntelligenceDimState directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimState
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimState) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimState
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimState
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimState)
  End Interface
End Namespace
