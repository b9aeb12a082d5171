' Declares the typed collection of IOrderMasterAsync items, filled from one Long id, plus batch
' calls: OpenBatchForProcess takes a batch and returns a String, and ProcessToProduction has two
' forms.
Namespace API.OrderInfo
  ''' <summary>
  ''' The members that the OrderMasterAsyncs classes implement.
  ''' </summary>
  Public Interface IOrderMasterAsyncs
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.OrderInfo.IOrderMasterAsync
    Overloads Sub Fill(ByVal OrderMasterAsyncId As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.OrderInfo.IOrderMasterAsync) As Integer
    Overloads Function AddNew() As CALNENIX.API.OrderInfo.IOrderMasterAsync
    Function CreateNew() As CALNENIX.API.OrderInfo.IOrderMasterAsync
    Overloads Sub Remove(ByVal Item As CALNENIX.API.OrderInfo.IOrderMasterAsync)
    Function OpenBatchForProcess(ByVal Batch As String) As String
    Overloads Function ProcessToProduction(ByVal AsyncMasterID As Long, ByVal TRSId As Long) As Boolean
    ''' <summary>
    ''' The overloads are told apart by their arguments: one String picks this form, which returns a
    ''' String, and two Longs pick the form above, which returns a Boolean.
    ''' </summary>
    Overloads Function ProcessToProduction(ByVal Batch As String) As String
  End Interface
End Namespace
