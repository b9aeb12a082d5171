Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeStructureMasters classes implement.
  ''' </summary>
  Public Interface ICommitteeStructureMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Function GetCurrentCommitteeStructure(ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
  End Interface
End Namespace
