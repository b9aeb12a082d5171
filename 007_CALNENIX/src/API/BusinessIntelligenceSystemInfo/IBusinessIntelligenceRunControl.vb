' Describes one run-control record under a read-only Long key. It holds last refresh time, current
' date, run status, comments, next full refresh time and full refresh interval, with status and
' interval each exposed as an ICode and a string, plus read-only audit fields.
Namespace API.BusinessIntelligenceSystemInfo
  ''' <summary>
  ''' The members that the BusinessIntelligenceRunControl classes implement.
  ''' </summary>
  Public Interface IBusinessIntelligenceRunControl
    Inherits CALNENIX.API.Core.IBusinessObject
    ReadOnly Property ControlKey() As Long
    Property LastRefresh() As DateTime
    Property CurrentDate() As DateTime
    Property RunStatus() As CALNENIX.API.Core.ICode
    Property RunStatusString() As String
    Property Comments() As String
    Property NextFullRefresh() As DateTime
    Property FullRefreshInterval() As CALNENIX.API.Core.ICode
    Property FullRefreshIntervalString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
