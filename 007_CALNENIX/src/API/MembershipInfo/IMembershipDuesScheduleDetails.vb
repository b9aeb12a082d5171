Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesScheduleDetails classes implement.
  ''' </summary>
  Public Interface IMembershipDuesScheduleDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
