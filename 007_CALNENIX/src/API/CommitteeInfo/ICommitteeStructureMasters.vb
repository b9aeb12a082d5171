Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeStructureMasters classes implement.
  ''' </summary>
  Public Interface ICommitteeStructureMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
  End Interface
End Namespace
