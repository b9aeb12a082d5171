' Typed collection contract for IARUnappliedReceiptView rows, adding typed item access, add,
' create and remove over IBusinessObjectCollection.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARUnappliedReceiptViewList classes implement.
  ''' </summary>
  Public Interface IARUnappliedReceiptViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    ''' <summary>
    ''' Shadows hides the base indexer, so list(i) yields an IARUnappliedReceiptView directly.
    ''' </summary>
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARUnappliedReceiptView
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARUnappliedReceiptView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARUnappliedReceiptView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARUnappliedReceiptView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARUnappliedReceiptView)
  End Interface
End Namespace
