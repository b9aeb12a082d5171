' Typed collection of receipt order views, the type returned by IARBatchReceiptView.Orders, with a
' shadowing Item indexer; every element property is read-only, yet the list still declares Add,
' AddNew, CreateNew and Remove.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARBatchReceiptOrderViewList classes implement.
  ''' </summary>
  Public Interface IARBatchReceiptOrderViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IARBatchReceiptOrderView)
  End Interface
End Namespace
