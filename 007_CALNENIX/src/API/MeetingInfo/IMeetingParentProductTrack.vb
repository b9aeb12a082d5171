' Ties a ProductId to a SessionTrackCode with a summary text, and exposes the related session
' tracks as a read-only IMeetingSessionProductTracks collection.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingParentProductTrack classes implement.
  ''' </summary>
  Public Interface IMeetingParentProductTrack
    Inherits CALNENIX.API.Core.IBusinessObject
    Property ProductId() As Long
    Property SessionTrackCode() As CALNENIX.API.Core.ICode
    Property SessionSummary() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property SessionTracks() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTracks
    ''' <summary>
    ''' String twin of SessionTrackCode; it matches the String code that
    ''' IMeetingParentProductTracks.Fill takes.
    ''' </summary>
    Property SessionTrackCodeString() As String
  End Interface
End Namespace
