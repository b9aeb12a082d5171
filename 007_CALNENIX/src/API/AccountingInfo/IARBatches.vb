' Typed collection of AR batches that adds operations over the whole set: finding the current open
' batch, closing direct batches with or without a BatchDate, posting completed deferred batches,
' and checking whether a batch can be deleted.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatches classes implement.
  ''' </summary>
  Public Interface IARBatches
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARBatch
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARBatch) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARBatch
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARBatch
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARBatch)
    Function CurrentOpenBatch() As CALNENIX.API.AccountingInfo.IARBatch
    Overloads Function CloseDirectBatches() As Boolean
    Overloads Function CloseDirectBatches(ByVal BatchDate As Date) As Boolean
    Function PostAllCompletedDeferredBatches() As Boolean
    ''' <summary>
    ''' CanDelete receives the batch object itself rather than its organization, unit and batch
    ''' identifiers.
    ''' </summary>
    Function CanDelete(ByVal Item As CALNENIX.API.AccountingInfo.IARBatch) As Boolean
    ''' <summary>
    ''' Fill takes the same organization, unit and batch triple that identifies an IARBatch.
    ''' </summary>
    Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Batch As String)
  End Interface
End Namespace
