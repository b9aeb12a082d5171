' Typed collection of AR batch details, the type returned by IARBatch.Details; the Overloads
' members and the shadowing Item indexer give typed access to IARBatchDetail without casting from
' the base collection.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatchDetails classes implement.
  ''' </summary>
  Public Interface IARBatchDetails
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IARBatchDetail) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARBatchDetail
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARBatchDetail
    Overloads Sub Remove(Item As CALNENIX.API.AccountingInfo.IARBatchDetail)
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARBatchDetail
  End Interface
End Namespace
