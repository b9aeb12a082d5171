' Declares one invite list entry tying an attendance list name and a customer key pair to an event
' detail id. Read-only navigations reach the detail, the customer, the master and InviteeName.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventInviteListDetail classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventInviteListDetail
    Inherits CALNENIX.API.Core.IBusinessObject
    Property FundRaisingEventInviteListDetailId() As Long
    Property FundRaisingEventDetailId() As Long
    Property AttendanceListName() As String
    Property MasterCustomerId() As String
    Property SubCustomerId() As Int32
    ReadOnly Property AddedBy() As String
    ReadOnly Property AddedOn() As DateTime
    ReadOnly Property ChangedBy() As String
    ReadOnly Property ChangedOn() As DateTime
    ReadOnly Property ConcurrencyId() As Long
    ReadOnly Property EventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail
    ReadOnly Property CustomerInfo() As CALNENIX.API.CustomerInfo.ICustomer
    Property SelectForInvite() As Boolean
    ReadOnly Property InviteeName() As String
    ReadOnly Property FundRaisingFunctionInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventMaster
    ''' <summary>
    ''' FundRaisingEventMasterId is a String here but a Long on IFundRaisingEventMaster and
    ''' IFundRaisingEventInvitation, so comparing or copying it needs a conversion.
    ''' </summary>
    Property FundRaisingEventMasterId() As String
  End Interface
End Namespace
