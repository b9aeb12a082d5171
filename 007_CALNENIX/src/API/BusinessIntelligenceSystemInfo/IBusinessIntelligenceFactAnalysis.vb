' Describes one fact row identified by five read-only string keys for category, period, product,
' state and subsystem, with one settable string Value.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceFactAnalysis classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceFactAnalysis
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property CategoryKey() As String
    ReadOnly Property PeriodKey() As String
    ReadOnly Property ProductKey() As String
    ReadOnly Property StateKey() As String
    ReadOnly Property SubsystemKey() As String
    Property Value() As String
  End Interface
End Namespace
