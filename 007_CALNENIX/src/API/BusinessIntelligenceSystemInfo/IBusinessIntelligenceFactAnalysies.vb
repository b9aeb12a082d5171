' Declares a typed collection of fact rows with a shadowed indexer, a Fill, and typed add, create
' and remove members.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceFactAnalysies classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceFactAnalysies
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceFactAnalysis
    ''' <summary>
    ''' Fill takes all five dimension keys as strings, matching the key properties on the fact item.
    ''' The category and period dimension items expose their own keys as Long.
    ''' </summary>
    Overloads Sub Fill(ByVal CategoryKey As String, ByVal PeriodKey As String, ByVal ProductKey As String, ByVal StateKey As String, ByVal SubsystemKey As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceFactAnalysis) As Integer
    Overloads Function AddNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceFactAnalysis
    Function CreateNew() As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceFactAnalysis
    Overloads Sub Remove(ByVal Item As CALNENIX.API.BusinessIntelligenceSystemInfo.IBusinessIntelligenceFactAnalysis)
  End Interface
End Namespace
