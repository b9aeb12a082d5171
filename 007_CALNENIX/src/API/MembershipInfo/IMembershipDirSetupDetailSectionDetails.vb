' A typed collection of detail section columns, the type returned by
' IMembershipDirSetupDetailSection.SectionDetailParameterList. Item shadows the base indexer with
' a typed one, and Add, AddNew, CreateNew and Remove all take or return
' IMembershipDirSetupDetailSectionDetail.
Namespace API.MembershipInfo
  ''' <summary>
  ''' The members that the MembershipDirSetupDetailSectionDetails classes implement.
  ''' </summary>
  Public Interface IMembershipDirSetupDetailSectionDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail
    Overloads Function Add(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail
    Function CreateNew() As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail)
  End Interface
End Namespace
