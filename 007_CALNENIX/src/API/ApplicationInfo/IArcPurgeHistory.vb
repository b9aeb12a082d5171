' One ArcPurge history entry on IBusinessObject, with an application name and a run date. The
' archive run mode is held both as an ICode and as a String. Read-only audit stamps end with a
' Long concurrency id.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeHistory classes implement.
  ''' </summary>
  Public Interface IArcPurgeHistory
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationName() As String
    Property RunDate() As Date
    Property ArchiveRunmodeCode() As CALNENIX.API.Core.ICode
    Property ArchiveRunmodeCodeString() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
  End Interface
End Namespace
