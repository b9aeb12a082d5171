Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDuesScheduleDetails classes implement.
  ''' </summary>
  Public Interface IMembershipDuesScheduleDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.MembershipInfo.IMembershipDuesScheduleDetail
  End Interface
End Namespace
