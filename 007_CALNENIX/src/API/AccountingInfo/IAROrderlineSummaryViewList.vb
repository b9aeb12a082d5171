' Declares the typed collection of order-line summary views, which IARReceipt and IARReceiptView
' both return as ReceiptOrderlineInfo.
Namespace API.AccountingInfo
  ''' <summary>
  ''' The members that the AROrderlineSummaryViewList classes implement.
  ''' </summary>
  Public Interface IAROrderlineSummaryViewList
    Inherits CALNENIX.API.Core.IBusinessObjectCollection
    Default Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView
    ''' <summary>
    ''' Fill takes a Long receipt number, the same type as ReceiptNumber on IARReceipt and on each
    ''' view row.
    ''' </summary>
    Overloads Sub Fill(ByVal ReceiptNumber As Long)
    Overloads Function Add(ByVal Item As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView) As Integer
    Overloads Function AddNew() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView
    Function CreateNew() As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView
    Overloads Sub Remove(ByVal Item As CALNENIX.API.AccountingInfo.IAROrderlineSummaryView)
  End Interface
End Namespace
