' Declares the typed collection of committee structure masters. It adds two
' GetCurrentCommitteeStructure overloads, each returning one master for a committee identified by
' master and sub-customer.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeStructureMasters classes implement.
  ''' </summary>
  Public Interface ICommitteeStructureMasters
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
    ''' <summary>
    ''' This overload also takes a BeginDate, while the other takes only the committee.
    ''' </summary>
    Overloads Function GetCurrentCommitteeStructure(ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Int32, ByVal BeginDate As System.DateTime) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
    Overloads Function GetCurrentCommitteeStructure(ByVal CommitteeMasterCustomer As String, ByVal CommitteeSubCustomer As Int32) As CALNENIX.API.CommitteeInfo.ICommitteeStructureMaster
  End Interface
End Namespace
