' Typed collection contract for web user bill-me settings, with element-typed index, add, create
' and remove members; IWebUser.BillMeUser returns a single setting rather than this list.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebUserBillmes classes implement.
  ''' </summary>
  Public Interface IWebUserBillmes
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebUserBillme
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebUserBillme) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebUserBillme
    Function CreateNew() As CALNENIX.API.WebInfo.IWebUserBillme
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebUserBillme)
  End Interface
End Namespace
