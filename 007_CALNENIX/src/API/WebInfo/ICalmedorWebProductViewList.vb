' Declares the typed collection contract for product view entries. It extends
' IBusinessObjectCollection with Add, AddNew, CreateNew and Remove, each typed to
' ICalmedorWebProductView, plus three selectors that each return another list of this same
' interface.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebProductViewList classes implement.
  ''' </summary>
  Public Interface ICalmedorWebProductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Add returns an Integer, and Overloads keeps any same-named inherited member visible instead
    ''' of hiding it by name.
    ''' </summary>
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebProductView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebProductView
    Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebProductView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebProductView)
    ''' <summary>
    ''' Each selector returns ICalmedorWebProductViewList, so its result exposes these same members,
    ''' including the three selectors.
    ''' </summary>
    Function GetPromotionalProducts() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
    Function GetFeaturedProducts() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
    Function GetFeaturedAndPromotionalProducts() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
  End Interface
End Namespace
