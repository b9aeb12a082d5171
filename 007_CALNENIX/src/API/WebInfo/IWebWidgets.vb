' Typed collection contract for web widgets, with typed add, create and remove and a Fill keyed by
' widget id; it declares no typed indexer.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebWidgets classes implement.
  ''' </summary>
  Public Interface IWebWidgets
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Sub Fill(ByVal WidgetId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebWidget) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebWidget
    Function CreateNew() As CALNENIX.API.WebInfo.IWebWidget
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebWidget)
  End Interface
End Namespace
