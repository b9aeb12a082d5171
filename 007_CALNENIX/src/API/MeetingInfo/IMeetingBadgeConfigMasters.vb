Namespace API.MeetingInfo
  ''' <summary>
  ''' The members that the MeetingBadgeConfigMasters classes implement.
  ''' </summary>
  Public Interface IMeetingBadgeConfigMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
