Namespace API.WebInfo
  ''' <summary>
  ''' The members that the WebShoppingCartItemWorkflow classes implement.
  ''' </summary>
  Public Interface IWebShoppingCartItemWorkflow
    Inherits CALNENIX.API.Core.IBusinessObject
    Property WorkflowId() As String
    Property WorkflowName() As String
    Property WorkflowData() As Object
  End Interface
End Namespace
