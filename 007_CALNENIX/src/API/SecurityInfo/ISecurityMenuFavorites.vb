Namespace API.SecurityInfo
  ''' <summary>
  ''' The members that the SecurityMenuFavorites classes implement.
  ''' </summary>
  Public Interface ISecurityMenuFavorites
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function AddNew() As CALNENIX.API.SecurityInfo.ISecurityMenuFavorite
  End Interface
End Namespace
