' Describes the link between a session product and a track code, with a parent product id,
' read-only audit fields, a read-only SessionSummary text and a read-only ParentTrackList code
' list. SessionTrackCode appears both as an ICode and as a String.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingSessionProductTrack classes implement.
  ''' </summary>
  Public Interface IMeetingSessionProductTrack
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property SessionTrackCode() As CALNENIX.API.Core.ICode
    Property SessionTrackCodeString() As String
    Property ParentProductId() As Long
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property SessionSummary() As String
    ReadOnly Property ParentTrackList() As CALNENIX.API.Core.ICodeList
  End Interface
End Namespace
