' Declares a committee structure header: the committee's master and sub-customer, a begin date, an
' end date and a description. It also has read-only audit fields, a concurrency id, the detail
' lines, the members and the customer, plus flags for enforcing the structure and for whether it
' is current.
Namespace API.CommitteeInfo
  ''' <summary>
  ''' The members that the CommitteeStructureMaster classes implement.
  ''' </summary>
  Public Interface ICommitteeStructureMaster
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CommitteeMasterCustomer() As String
    Property CommitteeSubCustomer() As Integer
    Property BeginDate() As Date
    Property EndDate() As Date
    Property Description() As String
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property Details() As CALNENIX.API.CommitteeInfo.ICommitteeStructureDetails
    ReadOnly Property Members() As CALNENIX.API.CommitteeInfo.ICommitteeMembers
    ReadOnly Property Customer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property EnforceCommitteeStructureFlag() As Boolean
    ReadOnly Property IsStructureCurrent() As Boolean
    ReadOnly Property PositionListForCommittee() As CALNENIX.API.Core.ICodeList
  End Interface
End Namespace
