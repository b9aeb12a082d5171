' Declares the typed collection contract for IMeetingBadgeConfigDetail items, the collection type
' a badge master returns from ConfigDetails.
Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingBadgeConfigDetails classes implement.
  ''' </summary>
  Public Interface IMeetingBadgeConfigDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any Item from the base collection, so indexing yields
    ''' IMeetingBadgeConfigDetail.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail
    Overloads Function Add(Item As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail
    Overloads Sub Remove(Item As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail)
  End Interface
End Namespace
