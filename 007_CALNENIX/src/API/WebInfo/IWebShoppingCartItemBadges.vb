' Typed collection contract for a cart item's badges, with typed indexing, add, create and remove,
' plus a Fill overload.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItemBadges classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItemBadges
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebShoppingCartItemBadge
    ''' <summary>
    ''' Fill's parameter is a badge id, not the owning item's id, although each badge also carries a
    ''' WebShoppingCartItemId.
    ''' </summary>
    Overloads Sub Fill(ByVal WebShoppingCartItemBadgeId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebShoppingCartItemBadge) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebShoppingCartItemBadge
    Function CreateNew() As CALNENIX.API.WebInfo.IWebShoppingCartItemBadge
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebShoppingCartItemBadge)
  End Interface
End Namespace
