' Declares a typed collection of search result rows: a default Item indexer, a Fill that takes a
' product id, a category and a keyword, and typed Add, AddNew, CreateNew and Remove.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the CalmedorWebSearchproductViewList classes implement.
  ''' </summary>
  Public Interface ICalmedorWebSearchproductViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Default and Shadows together make list(i) return ICalmedorWebSearchproductView and hide any
    ''' inherited Item by name.
    ''' </summary>
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.WebInfo.ICalmedorWebSearchproductView
    ''' <summary>
    ''' Category is passed here as a String, although the row exposes Category as ICode.
    ''' </summary>
    Overloads Sub Fill(ProductId As Int64, Category As String, Keyword As String)
    Overloads Function Add(Item As CALNENIX.API.WebInfo.ICalmedorWebSearchproductView) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebSearchproductView
    Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebSearchproductView
    Overloads Sub Remove(Item As CALNENIX.API.WebInfo.ICalmedorWebSearchproductView)
  End Interface
End Namespace
