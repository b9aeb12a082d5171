Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingBadgeConfigDetails classes implement.
  ''' </summary>
  Public Interface IMeetingBadgeConfigDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail
    Function CreateNew() As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail
    Overloads Sub Remove(Item As CALNENIX.API.MeetingInfo.IMeetingBadgeConfigDetail)
  End Interface
End Namespace
