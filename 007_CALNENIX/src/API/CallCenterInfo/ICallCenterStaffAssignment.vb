' Describes a count of calls assigned for a call topic and subtopic to a staff user in an
' organization unit. Topic, subtopic and staff user each appear as an ICode and as a string, with
' read-only audit fields.
Namespace API.CallCenterInfo
  ''' <summary>
  ''' The members that the CallCenterStaffAssignment classes implement.
  ''' </summary>
  Public Interface ICallCenterStaffAssignment
    Inherits CALNENIX.API.Core.IBusinessObject
    Property CallCenterStaffAssignmentId() As Int64
    Property OrganizationId() As String
    Property OrganizationUnitId() As String
    Property CallTopicCode() As CALNENIX.API.Core.ICode
    Property CallTopicSubcode() As CALNENIX.API.Core.ICode
    Property CallsAssigned() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Int64
    Property StaffUserID() As CALNENIX.API.Core.ICode
    ''' <summary>
    ''' TotalCallsAssigned is read-only, and ComputeCallsAssigned returns an Int32. The only
    ''' settable count is CallsAssigned.
    ''' </summary>
    ReadOnly Property TotalCallsAssigned() As Int32
    Function ComputeCallsAssigned() As Int32
    Property CallTopicCodeString() As String
    Property CallTopicSubcodeString() As String
    Property StaffUserIDString() As String
  End Interface
End Namespace
