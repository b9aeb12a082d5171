' Typed collection contract for product-membership view rows, with typed indexing, add and remove,
' plus a Fill overload keyed by rank. It declares no CreateNew.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebSegProductMembershipInfoViewList classes implement.
  ''' </summary>
  Public Interface IWebSegProductMembershipInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView
    ''' <summary>
    ''' Fill takes the rank as a String, matching the String-typed Rank property on each row.
    ''' </summary>
    Overloads Sub Fill(ByVal Rank As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView)
  End Interface
End Namespace
