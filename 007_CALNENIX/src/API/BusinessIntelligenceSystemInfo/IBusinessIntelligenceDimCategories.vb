' Declares a typed collection of category dimension rows over the general business object
' collection, with typed add, create and remove members.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimCategories classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimCategories
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default Shadows hides the base default indexer, so indexing through this interface yields
    ''' IBusinessIntelligenceDimCategory without a cast.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimCategory)
  End Interface
End Namespace
