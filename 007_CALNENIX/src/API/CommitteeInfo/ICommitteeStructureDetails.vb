Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeStructureDetails classes implement.
  ''' </summary>
  Public Interface ICommitteeStructureDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail
    Function CreateNew() As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail)
    Function [New]() As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail
    Default Shadows ReadOnly Property Item(ByVal index As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetail
  End Interface
End Namespace
