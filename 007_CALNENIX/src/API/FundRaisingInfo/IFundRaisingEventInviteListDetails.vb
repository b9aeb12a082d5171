' Declares a typed collection of IFundRaisingEventInviteListDetail entries;
' IFundRaisingEventDetail.EventInviteListDetail returns this type.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventInviteListDetails classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventInviteListDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Add takes the element type and AddNew and CreateNew return it, so callers work with
    ''' IFundRaisingEventInviteListDetail directly.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteListDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteListDetail
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteListDetail
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteListDetail)
  End Interface
End Namespace
