' Declares one invitation record linking a customer, by String master id and Integer sub id, to an
' event detail and a master id. It carries a label name, comments and selection flag, with
' read-only audit fields and a read-only IFundRaisingEventMaster.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventInvitation classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventInvitation
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventInvitationId() As Long
    Property FundRaisingEventDetailId() As Long
    Property MasterCustomerId() As String
    Property SubCustomerId() As Integer
    Property LabelName() As String
    Property AttendanceDate() As Date
    Property Comments() As String
    ''' <summary>
    ''' Invitation, RSVP and attendance each pair a Boolean flag with a Date; AttendanceDate above
    ''' covers attendance. All of these can be set independently through this interface.
    ''' </summary>
    Property InvitationFlag() As Boolean
    Property InvitationDate() As Date
    Property RsvpFlag() As Boolean
    Property RsvpDate() As Date
    Property AttendedFlag() As Boolean
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As Date
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As Date
    ReadOnly Property ConcurrencyId() As Long
    Property SelectInvitee() As Boolean
    Property FundRaisingEventMasterId() As Long
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
  End Interface
End Namespace
