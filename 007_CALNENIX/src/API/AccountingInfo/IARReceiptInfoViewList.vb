' Declares the typed collection of receipt info views. Its Shadows default Item returns
' IARReceiptInfoView, so indexing needs no cast, and Add, AddNew, CreateNew and Remove are typed
' the same way.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceiptInfoViewList classes implement.
  ''' </summary>
  Public Interface IARReceiptInfoViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARReceiptInfoView
    Overloads Function Add(Item As CALNENIX.API.AccountingInfo.IARReceiptInfoView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARReceiptInfoView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARReceiptInfoView
    Overloads Sub Remove(Item As CALNENIX.API.AccountingInfo.IARReceiptInfoView)
  End Interface
End Namespace
