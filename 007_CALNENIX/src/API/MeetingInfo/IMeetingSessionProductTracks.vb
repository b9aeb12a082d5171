' A typed collection of session product tracks. Unlike the neighbouring meeting collections, it
' declares no typed Item indexer or Fill, only typed AddNew, Add, CreateNew and Remove.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingSessionProductTracks classes implement.
  ''' </summary>
  Public Interface IMeetingSessionProductTracks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack) As Integer
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingSessionProductTrack)
  End Interface
End Namespace
