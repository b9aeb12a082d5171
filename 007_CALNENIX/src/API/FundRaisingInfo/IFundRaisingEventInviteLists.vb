' Declares a typed collection of IFundRaisingEventInviteList definitions, with Fill and typed
' Item, Add, AddNew, CreateNew and Remove.
Namespace API.FundRaisingInfo
  ''' <summary>
  ''' The members that the FundRaisingEventInviteLists classes implement.
  ''' </summary>
  Public Interface IFundRaisingEventInviteLists
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteList
    ''' <summary>
    ''' Fill takes a String AttendanceListName, the same name and type used on
    ''' IFundRaisingEventInviteList and IFundRaisingEventInviteListDetail.
    ''' </summary>
    Overloads Sub Fill(ByVal AttendanceListName As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteList) As Integer
    Overloads Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteList
    Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteList
    Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventInviteList)
  End Interface
End Namespace
