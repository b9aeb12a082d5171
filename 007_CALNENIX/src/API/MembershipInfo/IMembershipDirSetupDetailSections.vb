Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupDetailSections classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupDetailSections
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
