Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupSearch classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupSearch
    Inherits CALNENIX.API.Core.IBusinessObject
  End Interface
End Namespace
