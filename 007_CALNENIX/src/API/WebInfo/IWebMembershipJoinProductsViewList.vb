' Declares a typed collection whose members take or return IWebMembershipJoinProductsView. That
' interface adds nothing beyond IBusinessObject, so its entries expose only the base business
' object members.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebMembershipJoinProductsViewList classes implement.
  ''' </summary>
  Public Interface IWebMembershipJoinProductsViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default lets callers write list(i), and Shadows hides any inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView
    Function CreateNew() As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebMembershipJoinProductsView)
  End Interface
End Namespace
