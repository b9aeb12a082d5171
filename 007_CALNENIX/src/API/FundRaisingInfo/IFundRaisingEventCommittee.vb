' Declares one committee record: writable ids, name, comments, national flag and three ICode
' values (class, type, status), plus read-only audit fields. It also exposes three read-only
' navigations: to the IFundRaisingEventCommitteeMembers collection, to the IFundRaisingEventDetail
' through EventDetails, and to a task collection.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventCommittee classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventCommittee
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventCommitteeId() As Long
    ''' <summary>
    ''' Only the numeric detail id can be set here, because EventDetails returns the
    ''' IFundRaisingEventDetail object with no setter.
    ''' </summary>
    Property FundRaisingEventDetailId() As Long
    Property CommitteeName() As String
    Property CommitteeClass() As CALNENIX.API.Core.ICode
    Property CommitteeTypeCode() As CALNENIX.API.Core.ICode
    Property CommitteeStatusCode() As CALNENIX.API.Core.ICode
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventCommitteeMembers() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventCommitteeMembers
    ReadOnly Property EventDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property Tasks() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTasks
    Property Comments() As String
    Property NationalFlag() As Boolean
  End Interface
End Namespace
