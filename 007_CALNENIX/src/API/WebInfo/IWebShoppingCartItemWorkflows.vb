' Typed collection contract for cart item workflows with typed add, create and remove members; it
' declares no typed indexer.
Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItemWorkflows classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItemWorkflows
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebShoppingCartItemWorkflow) As Integer
    Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebShoppingCartItemWorkflow
    Function CreateNew() As CALNENIX.API.WebInfo.IWebShoppingCartItemWorkflow
    Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebShoppingCartItemWorkflow)
  End Interface
End Namespace
