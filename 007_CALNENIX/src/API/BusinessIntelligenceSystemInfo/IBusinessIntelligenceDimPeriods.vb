' Declares a typed collection of period dimension rows with a shadowed indexer, a Fill, and typed
' add, create and remove members.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceDimPeriods classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceDimPeriods
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod
    ''' <summary>
    ''' Fill takes the period key as a Long, the same type as the item's read-only PeriodKey.
    ''' </summary>
    Overloads Sub Fill(ByVal PeriodKey As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceDimPeriod)
  End Interface
End Namespace
