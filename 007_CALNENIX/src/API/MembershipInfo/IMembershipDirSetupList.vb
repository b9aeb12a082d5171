Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupList classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
