' Typed collection of receipt views, the type returned by IARBatch.BatchReceiptsWithPayorInfo;
' unlike most sibling collections it declares no shadowing Item indexer, so any indexing comes
' from the base collection interface.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatchReceiptViewList classes implement.
  ''' </summary>
  Public Interface IARBatchReceiptViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptView)
  End Interface
End Namespace
