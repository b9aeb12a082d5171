Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipGroupDetails classes implement.
  ''' </summary>
  Public Interface IMembershipGroupDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
