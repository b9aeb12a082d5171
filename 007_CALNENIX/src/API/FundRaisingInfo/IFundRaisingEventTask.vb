' Contract for one task of a fund-raising event: its ids, assignment, dates, status and priority
' codes, and links to activities, procurements and event records. Writable id fields such as
' FundRaisingEventCommitteeId, FundRaisingEventDetailId and FundRaisingEventMasterId sit beside
' read-only getters that return the related detail, master, customer and collection objects. The
' audit fields and ConcurrencyId are read-only.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventTask classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventTask
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventTaskId() As Long
    Property FundRaisingEventCommitteeId() As Long
    Property TaskSequenceNumber() As String
    Property TaskDescription() As String
    Property AssignedMasterCustomerId() As String
    Property AssignedSubCustomerId() As Integer
    Property TaskTypeCode() As CALNENIX.API.Core.ICode
    Property TaskStatus() As CALNENIX.API.Core.ICode
    Property Subject() As String
    Property TaskPriority() As CALNENIX.API.Core.ICode
    Property DateAssigned() As Date
    Property StartDate() As Date
    ''' <summary>
    ''' StartDateReqFlag and CompletedDateReqFlag are Boolean companions to StartDate and
    ''' CompletedDate. Date is a value type, so those properties cannot hold a null.
    ''' </summary>
    Property StartDateReqFlag() As Boolean
    Property CompletedDate() As Date
    Property CompletedDateReqFlag() As Boolean
    Property ProspectAssignedMasterCustomerId() As String
    Property ProspectAssignedSubCustomerId() As Integer
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property ProspectName() As String
    ReadOnly Property ProspectCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    Property NeededDate() As Date
    ReadOnly Property AssignedCustomer() As CALNENIX.API.CustomerInfo.ICustomer
    ReadOnly Property TaskActivities() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventTaskActivities
    Property CompletedFlag() As Boolean
    Property FundRaisingEventDetailId() As Long
    ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property TaskProcurements() As CALNENIX.API.FundRaisingInfo.IFundRaisingProcurements
    Property FundRaisingEventMasterId() As Long
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    ''' <summary>
    ''' AssignTaskToProcurement takes its procurement ids as one String, while DeleteProcurement
    ''' takes a single Long id. Both also take the task id as an argument, separate from
    ''' FundRaisingEventTaskId, and return a Boolean.
    ''' </summary>
    Function AssignTaskToProcurement(ProcurementIDs As String, TaskID As Long) As Boolean
    Function DeleteProcurement(ProcurementID As Long, TaskId As Long) As Boolean
  End Interface
End Namespace
