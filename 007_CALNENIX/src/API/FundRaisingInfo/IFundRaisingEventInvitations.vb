' Declares a typed collection of IFundRaisingEventInvitation records; IFundRaisingEventDetail
' returns it for InvitedWalkers, RSVPWalkers and Attendees.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventInvitations classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventInvitations
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Item takes an Integer position and returns the typed invitation for references typed as this
    ''' interface.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitation
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitation) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitation
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitation
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInvitation)
  End Interface
End Namespace
