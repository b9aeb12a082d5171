' Typed list contract for member directory rows, filled by customer keys and a member group.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebMemberDirectoryViewList classes implement.
  ''' </summary>
  Public Interface ICalmedorWebMemberDirectoryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView
    ''' <summary>
    ''' Fill takes a String master id, an Integer sub id and a String member group.
    ''' </summary>
    Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal MemberGroup As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView
    Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebMemberDirectoryView)
  End Interface
End Namespace
