' Contract for an ArcPurge application record over IBusinessObject, with a name, a description and
' read-only audit stamps. It also has two read-only child collections: the purge sequences and the
' purge histories.
Namespace API.ApplicationInfo
  ''' <summary>
  ''' The members that the ArcPurgeApplication classes implement.
  ''' </summary>
  Public Interface IArcPurgeApplication
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ApplicationName() As String
    Property ApplicationDescription() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property PurgeSequences() As CALNENIX.API.ApplicationInfo.IArcPurgeSequences
    ReadOnly Property PurgeHistories() As CALNENIX.API.ApplicationInfo.IArcPurgeHistories
  End Interface
End Namespace
