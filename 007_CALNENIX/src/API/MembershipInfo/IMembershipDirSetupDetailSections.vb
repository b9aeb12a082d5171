Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupDetailSections classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupDetailSections
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection
  End Interface
End Namespace
