' Declares the typed collection of batch views; Fill loads it for one organization, organization
' unit and batch, and the item accessor and the add and remove members are narrowed to
' IOrderMasterAsyncBatchView.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasterAsyncBatchViewList classes implement.
  ''' </summary>
  Public Interface IOrderMasterAsyncBatchViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides any inherited Item member, so indexing returns the typed view.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMasterAsyncBatchView
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderMasterAsyncBatchView) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderMasterAsyncBatchView
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMasterAsyncBatchView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderMasterAsyncBatchView)
  End Interface
End Namespace
