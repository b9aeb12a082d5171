' Declares the typed collection contract for IMeetingParentProductTrack items, loaded by product
' and track code; IMeetingProduct returns it from MeetingParentProductTracks.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingParentProductTracks classes implement.
  ''' </summary>
  Public Interface IMeetingParentProductTracks
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingParentProductTrack
    ''' <summary>
    ''' Int64 is the same type as Long, so ProductId here matches
    ''' IMeetingParentProductTrack.ProductId; the track code arrives as a String, not an ICode.
    ''' </summary>
    Overloads Sub Fill(ByVal ProductId As Int64, ByVal SessionTrackCode As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingParentProductTrack) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingParentProductTrack
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingParentProductTrack
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MeetingInfo.IMeetingParentProductTrack)
  End Interface
End Namespace
