' Declares a typed collection of receipt views with a Shadows default Item returning
' IARReceiptView, plus typed AddNew and CreateNew. It declares no typed Add, Remove or Fill.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the ARReceiptViewList classes implement.
  ''' </summary>
  Public Interface IARReceiptViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(nIndex As Integer) As CALNENIX.API.AccountingInfo.IARReceiptView
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IARReceiptView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IARReceiptView
  End Interface
End Namespace
